' Saves the employee typed into the edit panel to the zaloga table through ADODB. The shared
' Autonumer value chooses the action: "99999" inserts a new row, and any other value overwrites
' the row whose Lp equals it. Before writing, the handler checks the two dates and the card
' number, and it rejects a card that another employee already holds as a current or previous card.
' A new employee then gets a copy of this year's Fil calendar rows in Fil2010, and a chosen Szab
' or Harm template is applied to that employee's Fil2010 rows. At the end the shared edit state is
' reset, so the next save inserts again.
Imports ADODB

Namespace RCP
Partial Public Class Zaloga
    Inherits System.Windows.Forms.Form

    Private Sub Klawisz_Zapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zapisz.Click
        ' A runtime error stops the save and is reported, so a failed Open, Update or field write
        ' does not let the rest of the save run.
        On Error GoTo Blad_zapisu
        ' An empty date is not checked and is stored as "". Only the century prefix and the dashes
        ' at positions 5 and 8 are tested, so 2009-04-05 passes and 2009.04.05 is rejected.
        If Len(txtDataZatr.Text) > 0 Then
            If Mid$(txtDataZatr.Text, 1, 2) = "20" And Mid$(txtDataZatr.Text, 5, 1) = "-" And Mid$(txtDataZatr.Text, 8, 1) = "-" Then
            ElseIf Mid$(txtDataZatr.Text, 1, 2) = "19" And Mid$(txtDataZatr.Text, 5, 1) = "-" And Mid$(txtDataZatr.Text, 8, 1) = "-" Then
            Else
                MsgBox("Nieprawidłowa data zatrudnienia" & vbNewLine & "proszę wpisać datę YYYY-MM-DD" & vbNewLine & "na przykład:  2009-04-05", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
        End If
        ' The dismissal date accepts only a "20" prefix, while the hiring date above also accepts
        ' "19".
        If Len(txtDataZwol.Text) > 0 Then
            If Mid$(txtDataZwol.Text, 1, 2) = "20" And Mid$(txtDataZwol.Text, 5, 1) = "-" And Mid$(txtDataZwol.Text, 8, 1) = "-" Then
            Else
                MsgBox("Nieprawidłowa data zwolnienia" & vbNewLine & "proszę wpisać datę YYYY-MM-DD" & vbNewLine & "na przykład:  2012-04-30", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
        End If


        'DODANIE PRACOWNIKA DO PLIKU
        Dim baza As Connection
        Dim tabela As Recordset, sql As String
        Dim ktora_litera As Integer, string_ze_zmiennej As String
        Dim pomoc_wprowadzony_ciag_liter As String
        pomoc_wprowadzony_ciag_liter = ""
        ' A card number must have exactly 8 characters, and each one must be a hex digit.
        ' Lowercase a–f is turned into uppercase, so "00ab12cd" becomes "00AB12CD". Any other
        ' character aborts the save before anything is written.
        If Len(txtNumKarty.Text) = 8 Then
            ktora_litera = 1
            ' ktora_litera walks positions 1 to 8, so the result is built from exactly one
            ' character per position.
            While ktora_litera < 9
                string_ze_zmiennej = Mid(txtNumKarty.Text, ktora_litera, 1)
                If string_ze_zmiennej = "0" Or string_ze_zmiennej = "1" Or string_ze_zmiennej = "2" Or string_ze_zmiennej = "3" Or string_ze_zmiennej = "4" Or string_ze_zmiennej = "5" Or string_ze_zmiennej = "6" Or string_ze_zmiennej = "7" Or string_ze_zmiennej = "8" Or string_ze_zmiennej = "9" Or string_ze_zmiennej = "A" Or string_ze_zmiennej = "B" Or string_ze_zmiennej = "C" Or string_ze_zmiennej = "D" Or string_ze_zmiennej = "E" Or string_ze_zmiennej = "F" Then
                    pomoc_wprowadzony_ciag_liter = pomoc_wprowadzony_ciag_liter & string_ze_zmiennej
                Else
                    If string_ze_zmiennej = "a" Then
                        pomoc_wprowadzony_ciag_liter = pomoc_wprowadzony_ciag_liter & "A"
                    Else
                        If string_ze_zmiennej = "b" Then
                            pomoc_wprowadzony_ciag_liter = pomoc_wprowadzony_ciag_liter & "B"
                        Else
                            If string_ze_zmiennej = "c" Then
                                pomoc_wprowadzony_ciag_liter = pomoc_wprowadzony_ciag_liter & "C"
                            Else
                                If string_ze_zmiennej = "d" Then
                                    pomoc_wprowadzony_ciag_liter = pomoc_wprowadzony_ciag_liter & "D"
                                Else
                                    If string_ze_zmiennej = "e" Then
                                        pomoc_wprowadzony_ciag_liter = pomoc_wprowadzony_ciag_liter & "E"
                                    Else
                                        If string_ze_zmiennej = "f" Then
                                            pomoc_wprowadzony_ciag_liter = pomoc_wprowadzony_ciag_liter & "F"
                                        Else
                                            MsgBox("Dopuszczalne znaki 0,1,2,3,4,5,6,7,8,9,A,B,C,D,E,F", MsgBoxStyle.Critical, "Zalvanix")
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ktora_litera = ktora_litera + 1
            End While
        Else
            ' Any other length, including an empty box, is replaced by "FFFFFFFF", which the code
            ' below treats as "no card".
            pomoc_wprowadzony_ciag_liter = "FFFFFFFF"
            txtNumKarty.Refresh()
        End If
        'Nie wolno robić tego przedtem, bo się grzebie w tym
        txtNumKarty.Text = pomoc_wprowadzony_ciag_liter

        ' Karta_do_wpisania is shared form state and receives the normalized number, not the raw
        ' text that was typed.
        Karta_do_wpisania = txtNumKarty.Text
        ' "FFFFFFFF" skips the duplicate check, so any number of employees can be saved without a
        ' card.
        If txtNumKarty.Text = "FFFFFFFF" Then
        ElseIf Len(txtNumKarty.Text) >= 8 Then
            Dim baza2 As Connection, tabela2 As Recordset
            Dim wykazKart As String
            wykazKart = "nie"
            ' The normalized text holds only hex characters, so LIKE acts as an exact match here.
            ' The query matches the number against both the current card and the previous card of
            ' every employee.
            sql = "SELECT * FROM zaloga WHERE [NumKarty] LIKE '" & txtNumKarty.Text & "' OR [PopKarta] LIKE '" & txtNumKarty.Text & "' ORDER BY Lp"
            baza2 = New Connection
            baza2.Open(string_bazy)
            tabela2 = New Recordset
            tabela2.ActiveConnection = baza2
            tabela2.Open(sql, baza2, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            ' Only the first match by Lp is inspected. A match on the employee being edited (Lp
            ' equal to Autonumer) is not a conflict. For a new employee Autonumer is "99999", so
            ' any match blocks the save.
            If tabela2.RecordCount > 0 Then
                If tabela2.Fields("Lp").Value <> Autonumer Then
                    wykazKart = tabela2.Fields("Nazwisko").Value & " " & tabela2.Fields("Imie").Value
                End If
            End If
            tabela2.Close() : baza2.Close()

            If wykazKart = "nie" Then
            Else
                MsgBox("W wykazie jest już karta o takim numerze, posiada ją " & wykazKart, MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
        End If

        ' The edit frame stays disabled while writing, and the error handler at Blad_zapisu
        ' enables it again.
        frmEdycja.Enabled = False


        sql = ""
        ' "99999" is the marker for a new employee. In that case the whole table is opened so
        ' AddNew can append a row. Otherwise only the row with that Lp is opened and overwritten.
        If Autonumer = "99999" Then
            sql = "SELECT * FROM zaloga ORDER BY Lp"
        Else
            sql = "SELECT * FROM zaloga WHERE [Lp] LIKE " & Autonumer & " ORDER BY Lp"
            ' When an existing employee's card has changed, the old number moves into PopKarta, so
            ' the duplicate check above still finds it.
            If txtNumKarty.Text = NumerKartyPrzedZmiana Then
            Else
                txtPopKarta.Text = NumerKartyPrzedZmiana
            End If
        End If
        baza = New Connection
        baza.Open(string_bazy)
        tabela = New Recordset
        tabela.ActiveConnection = baza
        tabela.Open(sql, baza, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If Autonumer = "99999" Then
            tabela.AddNew()
        End If
        ' These three flags are forced on every save, so editing an employee resets them to these
        ' values.
        tabela.Fields("RCP").Value = "tak"
        tabela.Fields("KD").Value = "tak"
        tabela.Fields("Przepustki").Value = "nie"

        ' Each box is copied as is, and an empty box writes "" instead of keeping the stored
        ' value, so clearing a box clears its column.
        If Len(txtNazwisko.Text) > 0 Then
            tabela.Fields("Nazwisko").Value = txtNazwisko.Text
        Else
            tabela.Fields("Nazwisko").Value = ""
        End If
        If Len(txtImie.Text) > 0 Then
            tabela.Fields("Imie").Value = txtImie.Text
        Else
            tabela.Fields("Imie").Value = ""
        End If
        If Len(cboDzial.Text) > 0 Then
            tabela.Fields("Dzial").Value = cboDzial.Text
        Else
            tabela.Fields("Dzial").Value = ""
        End If

        If Len(txtNumKarty.Text) > 0 Then
            tabela.Fields("NumKarty").Value = txtNumKarty.Text
        Else
            tabela.Fields("NumKarty").Value = ""
        End If

        If Len(txtPopKarta.Text) > 0 Then
            tabela.Fields("PopKarta").Value = txtPopKarta.Text
        Else
            tabela.Fields("PopKarta").Value = ""
        End If

        If Len(txtStanowisko.Text) > 0 Then
            tabela.Fields("Stanow").Value = txtStanowisko.Text
        Else
            tabela.Fields("Stanow").Value = ""
        End If
        If Len(txtZawod.Text) > 0 Then
            tabela.Fields("Zawod").Value = txtZawod.Text
        Else
            tabela.Fields("Zawod").Value = ""
        End If
        If Len(txtPesel.Text) > 0 Then
            tabela.Fields("Pesel").Value = txtPesel.Text
        Else
            tabela.Fields("Pesel").Value = ""
        End If
        If Len(txtNIP.Text) > 0 Then
            tabela.Fields("NIP").Value = txtNIP.Text
        Else
            tabela.Fields("NIP").Value = ""
        End If
        If Len(txtPoczta.Text) > 0 Then
            tabela.Fields("Poczta").Value = txtPoczta.Text
        Else
            tabela.Fields("Poczta").Value = ""
        End If
        If Len(txtMiasto.Text) > 0 Then
            tabela.Fields("Miasto").Value = txtMiasto.Text
        Else
            tabela.Fields("Miasto").Value = ""
        End If
        If Len(txtAdres.Text) > 0 Then
            tabela.Fields("Adres").Value = txtAdres.Text
        Else
            tabela.Fields("Adres").Value = ""
        End If
        If Len(txtMail.Text) > 0 Then
            tabela.Fields("Mail").Value = txtMail.Text
        Else
            tabela.Fields("Mail").Value = ""
        End If
        If Len(txtTelefon.Text) > 0 Then
            tabela.Fields("Telefon").Value = txtTelefon.Text
        Else
            tabela.Fields("Telefon").Value = ""
        End If

        ' The dates are stored as the text that was typed, after the prefix and dash checks at the
        ' top.
        If Len(txtDataZatr.Text) > 0 Then
            tabela.Fields("DataZatr").Value = txtDataZatr.Text
        Else
            tabela.Fields("DataZatr").Value = ""
        End If
        If Len(txtDataZwol.Text) > 0 Then
            tabela.Fields("DataZwol").Value = txtDataZwol.Text
        Else
            tabela.Fields("DataZwol").Value = ""
        End If
        If Len(txtUrlop.Text) > 0 Then
            tabela.Fields("Urlop").Value = txtUrlop.Text
        Else
            tabela.Fields("Urlop").Value = ""
        End If

        If Len(txtUwagi.Text) > 0 Then
            tabela.Fields("Uwagi").Value = txtUwagi.Text
        Else
            tabela.Fields("Uwagi").Value = ""
        End If
        If Len(txtKodExportu.Text) > 0 Then
            tabela.Fields("KodExportu").Value = txtKodExportu.Text
        Else
            tabela.Fields("KodExportu").Value = ""
        End If


        ' If both options are checked, Szab wins. If neither is checked, both Progr and Szablon
        ' are cleared.
        If cboSzab.Checked = True Then
            tabela.Fields("Progr").Value = "Szab"
            If Len(cboSzablon.Text) > 0 Then
                tabela.Fields("Szablon").Value = cboSzablon.Text
            Else
                tabela.Fields("Szablon").Value = ""
            End If
        Else
            If cboHarm.Checked = True Then
                tabela.Fields("Progr").Value = "Harm"
                If Len(cboSzablon.Text) > 0 Then
                    tabela.Fields("Szablon").Value = cboSzablon.Text
                Else
                    tabela.Fields("Szablon").Value = ""
                End If
            Else
                tabela.Fields("Progr").Value = ""
                tabela.Fields("Szablon").Value = ""
            End If
        End If
        ' Nothing reaches the database until Update. A failure here jumps to Blad_zapisu with no
        ' other tables touched yet.
        tabela.Update()
        If Autonumer = "99999" Then
            ' The new Lp is read from the last record of a static cursor ordered by Lp. Autonumer
            ' then holds the real key, which the Fil copy and both template paths use.
            tabela.MoveLast()
            Autonumer = tabela.Fields("Lp").Value
            tabela.Close()
            tabela = Nothing
            Dim baza4 As Recordset, tabela4 As Recordset, sql4 As String
            ' This selects every Fil row whose Data starts with the first four characters of
            ' Dzisiaj. For Dzisiaj "2012-04-30" that is LIKE '2012%'. Despite its name, baza4 is a
            ' Recordset.
            sql4 = "SELECT * FROM Fil WHERE [Data] LIKE '" & Mid$(Dzisiaj, 1, 4) & "%' ORDER BY Lp"
            baza4 = New Recordset
            baza4.ActiveConnection = baza
            baza4.Open(sql4, baza, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            sql4 = "SELECT * FROM Fil2010 ORDER BY Lp"
            tabela4 = New Recordset
            tabela4.ActiveConnection = baza
            tabela4.Open(sql4, baza, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            ' Each Fil row becomes one Fil2010 row tagged with the new employee's Autonumer. This
            ' gives the employee a full set of this year's calendar rows.
            While baza4.EOF = False
                tabela4.AddNew()
                tabela4.Fields("Autonumer").Value = Autonumer
                tabela4.Fields("Data").Value = baza4.Fields("Data").Value
                ' Adding "A" to a Null or empty value gives just "A". So only non-empty Dz_tyg
                ' values are copied, and the others keep the column's default.
                If "A" & baza4.Fields("Dz_tyg").Value <> "A" Then
                    tabela4.Fields("Dz_tyg").Value = baza4.Fields("Dz_tyg").Value
                End If


                ' The same "A" test copies Wolne only when the source holds a value.
                If "A" & baza4.Fields("Wolne").Value <> "A" Then
                    tabela4.Fields("Wolne").Value = baza4.Fields("Wolne").Value
                End If
                tabela4.Update()
                baza4.MoveNext()
            End While
            tabela4.Close()
            baza4.Close()

        End If
        ' The connection is closed only after the Fil copy, because both recordsets in that copy
        ' run on it.
        baza.Close()
        '***********************************************************
        'OBSŁUGA SZABLONÓW DLA PROGRAMÓW HARM i SZAB

        If cboSzab.Checked = True And Len(cboSzablon.Text) > 0 Then

            ' The Szab path passes its input through shared variables. They must be set before
            ' Wpisywanie_szablonu_pracownikowi is called.
            Szablon_Nazwa = cboSzablon.Text
            Szablon_KodPracownika = Autonumer
            Szablon_OdJakiejDatyWpisywac = Dzisiaj
            Wpisywanie_szablonu_pracownikowi()

        Else
            ' The Harm path makes two passes. First it resets the template columns in every
            ' Fil2010 row of this employee from today onward. Then it fills the days that the
            ' template defines.
            If cboHarm.Checked = True And Len(cboSzablon.Text) > 0 Then
                Dim baza_sz As Connection
                baza_sz = New Connection
                baza_sz.Open(string_bazy)
                'KASOWANIE DANYCH PRZED ZAPISAMI
                Dim tabel_sz2 As Recordset
                tabel_sz2 = New Recordset
                tabel_sz2.ActiveConnection = baza_sz
                ' The Data comparison is a text comparison, which orders dates correctly when they
                ' are in YYYY-MM-DD form.
                sql = "SELECT * FROM Fil2010 WHERE [Autonumer] LIKE '" & Autonumer & "' AND [Data] >= '" & Dzisiaj & "' ORDER BY Lp"
                tabel_sz2.Index = "FIL2010AutonumerData"
                tabel_sz2.Open(sql, baza_sz, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

                While tabel_sz2.EOF = False

                    ' Rows whose characters 9–10 are "xx" get the template name and code cleared.
                    ' All other rows, for example "2012-04-30", are tagged with the chosen
                    ' template and code "99".
                    If Mid$(tabel_sz2.Fields("Data").Value, 9, 2) = "xx" Then
                        tabel_sz2.Fields("Sz_Nazwa").Value = ""
                        tabel_sz2.Fields("Sz_KodSzabl").Value = ""
                    Else
                        tabel_sz2.Fields("Sz_Nazwa").Value = cboSzablon.Text
                        tabel_sz2.Fields("Sz_KodSzabl").Value = "99"
                    End If


                    ' These columns are emptied on every row, so values from an earlier template
                    ' do not survive into days the new template leaves out.
                    tabel_sz2.Fields("Sz_Ktory").Value = ""
                    tabel_sz2.Fields("Sz_Rozp").Value = ""
                    tabel_sz2.Fields("Sz_RozpN").Value = ""
                    tabel_sz2.Fields("Sz_ZakN").Value = ""
                    tabel_sz2.Fields("Sz_Zak").Value = ""
                    tabel_sz2.Fields("Sz_RozpT").Value = ""
                    tabel_sz2.Fields("Sz_ZakT").Value = ""
                    tabel_sz2.Fields("Sz_Nomin").Value = ""
                    tabel_sz2.Fields("Sz_NomDni").Value = ""
                    tabel_sz2.Fields("Sz_Niedziele").Value = ""
                    tabel_sz2.Fields("Sz_Dodatkowe").Value = ""
                    tabel_sz2.Fields("Sz_Nocne").Value = ""
                    tabel_sz2.Fields("Sz_Dyzur").Value = ""
                    tabel_sz2.Fields("Sz_Nadl").Value = ""
                    tabel_sz2.Fields("Sz_Nadl50").Value = ""
                    tabel_sz2.Fields("Sz_Nadl100").Value = ""

                    tabel_sz2.Update()

                    tabel_sz2.MoveNext()
                End While
                tabel_sz2.Close()


                Dim tabel_sz As Recordset, tabel_sz3 As Recordset
                'szablon został pobrany przez użytkownika
                'Nadal kasujemy z Fila wszystkie dane łącznie z szablonem
                tabel_sz = New Recordset
                tabel_sz.ActiveConnection = baza_sz
                ' This takes the Harm template's days that fall in the current month, using the
                ' first 8 characters of Dzisiaj such as "2012-04-", and that are not earlier than
                ' today. Replace doubles any quote so the name cannot break the SQL text.
                sql = "SELECT * FROM szablony WHERE [Sz_Progr] LIKE 'Harm' AND [Sz_Nazwa] = '" & Replace(cboSzablon.Text, "'", "''") & "' AND [Sz_PierwszyDzienSzablonu] LIKE '" & Mid$(Dzisiaj, 1, 8) & "%' AND [Sz_PierwszyDzienSzablonu] >= '" & Dzisiaj & "' ORDER BY Sz_PierwszyDzienSzablonu"
                tabel_sz.Open(sql, baza_sz, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                ' RecordCount is compared with the string "0", which VB converts. With no template
                ' days, the second pass is skipped and only the reset above remains.
                If tabel_sz.RecordCount = "0" Then
                Else
                    While tabel_sz.EOF = False

                        Dim dzien_sz As String
                        dzien_sz = tabel_sz.Fields("Sz_PierwszyDzienSzablonu").Value

                        ' Each template day is matched to the employee's Fil2010 row with the same
                        ' Data. If no such row exists, writing to the empty recordset raises an
                        ' error, which is reported by Blad_zapisu.
                        sql = "SELECT * FROM Fil2010 WHERE [Autonumer] LIKE '" & Autonumer & "' AND [Data] LIKE '" & dzien_sz & "' ORDER BY Lp"
                        tabel_sz3 = New Recordset
                        tabel_sz3.ActiveConnection = baza_sz
                        tabel_sz3.Index = "FIL2010AutonumerData"
                        tabel_sz3.Open(sql, baza_sz, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)


                        tabel_sz3.Fields("Sz_Nazwa").Value = cboSzablon.Text
                        tabel_sz3.Fields("Sz_Ktory").Value = tabel_sz.Fields("Sz_Ktory").Value

                        tabel_sz3.Fields("Sz_Rozp").Value = tabel_sz.Fields("Sz_Rozp").Value
                        tabel_sz3.Fields("Sz_RozpN").Value = tabel_sz.Fields("Sz_RozpN").Value
                        tabel_sz3.Fields("Sz_ZakN").Value = tabel_sz.Fields("Sz_ZakN").Value
                        tabel_sz3.Fields("Sz_Zak").Value = tabel_sz.Fields("Sz_Zak").Value
                        tabel_sz3.Fields("Sz_RozpT").Value = tabel_sz.Fields("Sz_RozpT").Value
                        tabel_sz3.Fields("Sz_ZakT").Value = tabel_sz.Fields("Sz_ZakT").Value
                        tabel_sz3.Fields("Sz_Nomin").Value = tabel_sz.Fields("Sz_Nomin").Value

                        Dim czy_nominal As String
                        ' The "A" test marks a day with a nominal value as one nominal day ("1").
                        ' An empty or Null Sz_Nomin leaves Sz_NomDni as "".
                        czy_nominal = "A" & tabel_sz.Fields("Sz_Nomin").Value
                        If czy_nominal = "A" Then
                            tabel_sz3.Fields("Sz_NomDni").Value = ""
                        Else
                            tabel_sz3.Fields("Sz_NomDni").Value = "1"
                        End If

                        tabel_sz3.Fields("Sz_Niedziele").Value = tabel_sz.Fields("Sz_Niedziele").Value
                        tabel_sz3.Fields("Sz_Dodatkowe").Value = tabel_sz.Fields("Sz_Dodatkowe").Value
                        tabel_sz3.Fields("Sz_Nocne").Value = tabel_sz.Fields("Sz_Nocne").Value
                        tabel_sz3.Fields("Sz_Dyzur").Value = tabel_sz.Fields("Sz_Dyzur").Value

                        ' "99" is the same code given to the rows tagged in the reset pass.
                        tabel_sz3.Fields("Sz_KodSzabl").Value = "99"

                        tabel_sz3.Fields("Sz_Nadl").Value = tabel_sz.Fields("Sz_Nadl").Value
                        tabel_sz3.Fields("Sz_Nadl50").Value = tabel_sz.Fields("Sz_Nadl50").Value
                        tabel_sz3.Fields("Sz_Nadl100").Value = tabel_sz.Fields("Sz_Nadl100").Value
                        tabel_sz3.Update()
                        tabel_sz3.Close()
                        tabel_sz.MoveNext()
                    End While
                End If
                tabel_sz.Close() : baza_sz.Close()
            End If
        End If

        ' After a successful save, the edit panel is cleared, the table is enabled again, and the
        ' edit state is reset. The next save then inserts a new employee unless an edit sets
        ' Autonumer again.
        Czyszczenie_ramki_edycja()

        'Przy edycji ramka edycja powinna być widoczna
        Timer_otwieranie_formy.Enabled = True
        TabelaZA.Enabled = True
        Autonumer = "99999"
        NumerKartyPrzedZmiana = ""
        Exit Sub
' The handler only enables the frame again and shows the error text. Autonumer and
' NumerKartyPrzedZmiana keep their values from the moment of failure. After a failed Fil copy, for
' example, Autonumer already holds the new Lp.
Blad_zapisu:
        frmEdycja.Enabled = True
        MsgBox("Błąd zapisu: " & Err.Description, MsgBoxStyle.Critical, "Zalvanix")
    End Sub

End Class
End Namespace
