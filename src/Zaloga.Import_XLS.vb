' Imports employee rows from the Pracownicy.xls worksheet into the empty zaloga table, and writes
' every employee's card number into a recorder's memory. The import handler checks the file and
' the table, then reads the sheet through Jet OLE DB. It turns each row that has a surname or a
' first name into a new zaloga record, cutting every cell to a fixed width. It then ends the
' application. The card handler walks zaloga in Lp order and sets Autonumer, AdrLO, AdrHI, Karta
' and Uprawnienia before each X_Wpisz_na_adresie call, then checks the Od6A to Od12A values
' against Karta to count failures.
Namespace RCP
Partial Public Class Zaloga
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole spreadsheet import. It has three early exits: the file is missing, the user
    ''' declines, or zaloga already holds rows.
    ''' </summary>
    Private Sub Klawisz_Import_XLS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Import.Click

        ' Any failing statement is skipped and the next one runs, so a bad row or a failed Update
        ' does not stop the loop; the error is reported at the end instead of success.
        On Error Resume Next

        ' The file name is fixed and looked for only in FolderPlikow, so the sheet must be saved
        ' there under exactly this name.
        If My.Computer.FileSystem.FileExists(FolderPlikow & "\Pracownicy.xls") Then
            ' The string "0" is converted to an integer. Any answer other than Yes leaves the
            ' handler before either database is opened.
            Dim Importuj As Int32 = "0"
            Importuj = MsgBox("Czy chcesz importować dane z pliku Pracownicy.xls", vbYesNo, "Zalvanix")
            If Importuj = vbYes Then
            Else
                Exit Sub
            End If
        Else
            MsgBox("Brak pliku Pracownicy.xls", vbCritical, "Zalvanix")
            Exit Sub
        End If

        ' Ile_innych counts only the rows actually added. It is shown as progress and is not used
        ' for keys.
        Dim Ile_innych As Integer
        Ile_innych = "0"

        '***************************** Uzupełnienie `zaloga bazami XLS *******************************

        '------------------------------------ sprawdzenie czy baza puste -----------------------------------------------

        Dim CnStrzaloga As New ADODB.Connection
        'Otwieramy połączenie z naszą bazą 
        CnStrzaloga.Open(string_bazy)

        'Tworzymy obiekt Recordsetu 
        Dim rstZAL As New ADODB.Recordset
        ' A static cursor gives a real RecordCount for the emptiness check below. Optimistic
        ' locking lets the same recordset take the new rows through AddNew and Update.
        rstZAL.ActiveConnection = CnStrzaloga

        Dim SQLzaloga As String
        SQLzaloga = "SELECT * FROM zaloga ORDER BY Lp"
        rstZAL.Open(SQLzaloga, CnStrzaloga, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        ' Import is allowed only into an empty table, so running it twice cannot add every
        ' employee a second time.
        If rstZAL.RecordCount > 0 Then
            MsgBox("Nie można importować ponieważ do programu są już wpisane dane pracowników.", vbCritical, "Zalvanix")
            rstZAL.Close()
            CnStrzaloga.Close()
            Exit Sub
        End If

        '------------------------------------ odczyt pliku XLS --------------------------------------------------------

        Dim cnn As New ADODB.Connection ' połączenie z XLS
        ' Jet 4.0 with Excel 8.0 opens the workbook as a database. With no HDR setting, the first
        ' sheet row is taken as column headings and is not imported as an employee.
        cnn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPlikow & "\Pracownicy.xls;Extended Properties=Excel 8.0;")
        Dim rst As New ADODB.Recordset
        ' The sheet must be named Arkusz1. Columns are read by position, 0 and 2 to 25, so
        ' inserting or reordering sheet columns shifts every field. Column 1 is never read.
        rst.Open("Select * from [Arkusz1$]", cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' State 1 means open. Because errors are skipped, a failed Open shows up only here, and
        ' the handler closes what is open and returns.
        If rst.State <> 1 Then
            MsgBox("Nie można odczytać pliku Pracownicy.xls", vbCritical, "Zalvanix")
            rstZAL.Close()
            CnStrzaloga.Close()
            cnn.Close()
            Exit Sub
        End If

        '----------------------------------- zapisywanie ------------------------------------------------

        While Not rst.EOF

            ' Prefixing "A" turns both an empty cell and a null cell into exactly "A", so one
            ' comparison catches both without a null check. A row blank in both surname and first
            ' name is skipped and not counted.
            If ("A" & rst.Fields(2).Value = "A") And ("A" & rst.Fields(3).Value = "A") Then
            Else

                Ile_innych = Ile_innych + 1

                ' Refresh repaints the label straight away, because the loop holds the UI thread
                ' until the import ends.
                Me.Wpisywany_rekord.Text = Ile_innych
                Me.Refresh()

                ' AddNew starts a pending record. The field assignments below fill it, and nothing
                ' is stored until Update.
                rstZAL.AddNew()

                ' Each column uses the same pattern. Prefix "A", test for blank, then Mid(…, 2)
                ' drops the prefix again. For example, "Kowalski" becomes "AKowalski" and then
                ' "Kowalski". A blank cell leaves the field at its table default.
                Dim Linia0 As String = "A" & rst.Fields(0).Value 'KodExportu
                If Linia0 <> "A" Then
                    Linia0 = Mid(Linia0, 2)
                    ' Text longer than the block's limit keeps only its leading characters. For
                    ' example, a 25-character export code keeps its first 20, and 20 or fewer are
                    ' stored whole.
                    If Len(Linia0) > 20 Then
                        rstZAL.Fields("KodExportu").Value = Mid(Linia0, 1, 20)
                    Else
                        rstZAL.Fields("KodExportu").Value = Linia0
                    End If
                End If

                ' Nazwisko and Mail allow 40 characters. Adres and Uwagi allow 50.
                Dim Linia2 As String = "A" & rst.Fields(2).Value 'Nazwisko
                If Linia2 <> "A" Then
                    Linia2 = Mid(Linia2, 2)
                    If Len(Linia2) > 40 Then
                        rstZAL.Fields("Nazwisko").Value = Mid(Linia2, 1, 40)
                    Else
                        rstZAL.Fields("Nazwisko").Value = Linia2
                    End If
                End If

                Dim Linia3 As String = "A" & rst.Fields(3).Value 'Imie
                If Linia3 <> "A" Then
                    Linia3 = Mid(Linia3, 2)
                    If Len(Linia3) > 20 Then
                        rstZAL.Fields("Imie").Value = Mid(Linia3, 1, 20)
                    Else
                        rstZAL.Fields("Imie").Value = Linia3
                    End If
                End If

                Dim Linia4 As String = "A" & rst.Fields(4).Value 'Dzial
                If Linia4 <> "A" Then
                    Linia4 = Mid(Linia4, 2)
                    If Len(Linia4) > 20 Then
                        rstZAL.Fields("Dzial").Value = Mid(Linia4, 1, 20)
                    Else
                        rstZAL.Fields("Dzial").Value = Linia4
                    End If
                End If

                ' NumKarty, PopKarta and PinKarta are cut to 14 characters. The card handler later
                ' compares NumKarty with what the recorder returns.
                Dim Linia5 As String = "A" & rst.Fields(5).Value 'NumKarty
                If Linia5 <> "A" Then
                    Linia5 = Mid(Linia5, 2)
                    If Len(Linia5) > 14 Then
                        rstZAL.Fields("NumKarty").Value = Mid(Linia5, 1, 14)
                    Else
                        rstZAL.Fields("NumKarty").Value = Linia5
                    End If
                End If

                Dim Linia6 As String = "A" & rst.Fields(6).Value 'PopKarta
                If Linia6 <> "A" Then
                    Linia6 = Mid(Linia6, 2)
                    If Len(Linia6) > 14 Then
                        rstZAL.Fields("PopKarta").Value = Mid(Linia6, 1, 14)
                    Else
                        rstZAL.Fields("PopKarta").Value = Linia6
                    End If
                End If

                ' Dates arrive as the text form of the cell, not as date values. Anything past the
                ' tenth character, such as a time part, is dropped.
                Dim Linia7 As String = "A" & rst.Fields(7).Value 'DataZatr
                If Linia7 <> "A" Then
                    Linia7 = Mid(Linia7, 2)
                    If Len(Linia7) > 10 Then
                        rstZAL.Fields("DataZatr").Value = Mid(Linia7, 1, 10)
                    Else
                        rstZAL.Fields("DataZatr").Value = Linia7
                    End If
                End If

                Dim Linia8 As String = "A" & rst.Fields(8).Value 'DataZwol
                If Linia8 <> "A" Then
                    Linia8 = Mid(Linia8, 2)
                    If Len(Linia8) > 10 Then
                        rstZAL.Fields("DataZwol").Value = Mid(Linia8, 1, 10)
                    Else
                        rstZAL.Fields("DataZwol").Value = Linia8
                    End If
                End If

                Dim Linia9 As String = "A" & rst.Fields(9).Value 'Progr
                If Linia9 <> "A" Then
                    Linia9 = Mid(Linia9, 2)
                    If Len(Linia9) > 10 Then
                        rstZAL.Fields("Progr").Value = Mid(Linia9, 1, 10)
                    Else
                        rstZAL.Fields("Progr").Value = Linia9
                    End If
                End If

                Dim Linia10 As String = "A" & rst.Fields(10).Value 'Szablon
                If Linia10 <> "A" Then
                    Linia10 = Mid(Linia10, 2)
                    If Len(Linia10) > 20 Then
                        rstZAL.Fields("Szablon").Value = Mid(Linia10, 1, 20)
                    Else
                        rstZAL.Fields("Szablon").Value = Linia10
                    End If
                End If

                Dim Linia11 As String = "A" & rst.Fields(11).Value 'Stanow
                If Linia11 <> "A" Then
                    Linia11 = Mid(Linia11, 2)
                    If Len(Linia11) > 20 Then
                        rstZAL.Fields("Stanow").Value = Mid(Linia11, 1, 20)
                    Else
                        rstZAL.Fields("Stanow").Value = Linia11
                    End If
                End If

                Dim Linia12 As String = "A" & rst.Fields(12).Value 'Zawod
                If Linia12 <> "A" Then
                    Linia12 = Mid(Linia12, 2)
                    If Len(Linia12) > 20 Then
                        rstZAL.Fields("Zawod").Value = Mid(Linia12, 1, 20)
                    Else
                        rstZAL.Fields("Zawod").Value = Linia12
                    End If
                End If

                ' NIP keeps 13 characters and Pesel keeps 11, so longer identifiers are silently
                ' shortened rather than rejected.
                Dim Linia13 As String = "A" & rst.Fields(13).Value 'NIP
                If Linia13 <> "A" Then
                    Linia13 = Mid(Linia13, 2)
                    If Len(Linia13) > 13 Then
                        rstZAL.Fields("NIP").Value = Mid(Linia13, 1, 13)
                    Else
                        rstZAL.Fields("NIP").Value = Linia13
                    End If
                End If

                Dim Linia14 As String = "A" & rst.Fields(14).Value 'Pesel
                If Linia14 <> "A" Then
                    Linia14 = Mid(Linia14, 2)
                    If Len(Linia14) > 11 Then
                        rstZAL.Fields("Pesel").Value = Mid(Linia14, 1, 11)
                    Else
                        rstZAL.Fields("Pesel").Value = Linia14
                    End If
                End If

                Dim Linia15 As String = "A" & rst.Fields(15).Value 'Poczta
                If Linia15 <> "A" Then
                    Linia15 = Mid(Linia15, 2)
                    If Len(Linia15) > 10 Then
                        rstZAL.Fields("Poczta").Value = Mid(Linia15, 1, 10)
                    Else
                        rstZAL.Fields("Poczta").Value = Linia15
                    End If
                End If

                Dim Linia16 As String = "A" & rst.Fields(16).Value 'Miasto
                If Linia16 <> "A" Then
                    Linia16 = Mid(Linia16, 2)
                    If Len(Linia16) > 20 Then
                        rstZAL.Fields("Miasto").Value = Mid(Linia16, 1, 20)
                    Else
                        rstZAL.Fields("Miasto").Value = Linia16
                    End If
                End If

                Dim Linia17 As String = "A" & rst.Fields(17).Value 'Adres
                If Linia17 <> "A" Then
                    Linia17 = Mid(Linia17, 2)
                    If Len(Linia17) > 50 Then
                        rstZAL.Fields("Adres").Value = Mid(Linia17, 1, 50)
                    Else
                        rstZAL.Fields("Adres").Value = Linia17
                    End If
                End If

                ' Urlop keeps two characters. For example, "26" is stored as is, but "100" becomes
                ' "10".
                Dim Linia18 As String = "A" & rst.Fields(18).Value 'Urlop
                If Linia18 <> "A" Then
                    Linia18 = Mid(Linia18, 2)
                    If Len(Linia18) > 2 Then
                        rstZAL.Fields("Urlop").Value = Mid(Linia18, 1, 2)
                    Else
                        rstZAL.Fields("Urlop").Value = Linia18
                    End If
                End If

                Dim Linia19 As String = "A" & rst.Fields(19).Value 'Telefon
                If Linia19 <> "A" Then
                    Linia19 = Mid(Linia19, 2)
                    If Len(Linia19) > 20 Then
                        rstZAL.Fields("Telefon").Value = Mid(Linia19, 1, 20)
                    Else
                        rstZAL.Fields("Telefon").Value = Linia19
                    End If
                End If

                Dim Linia20 As String = "A" & rst.Fields(20).Value 'Mail
                If Linia20 <> "A" Then
                    Linia20 = Mid(Linia20, 2)
                    If Len(Linia20) > 40 Then
                        rstZAL.Fields("Mail").Value = Mid(Linia20, 1, 40)
                    Else
                        rstZAL.Fields("Mail").Value = Linia20
                    End If
                End If

                Dim Linia21 As String = "A" & rst.Fields(21).Value 'Uwagi
                If Linia21 <> "A" Then
                    Linia21 = Mid(Linia21, 2)
                    If Len(Linia21) > 50 Then
                        rstZAL.Fields("Uwagi").Value = Mid(Linia21, 1, 50)
                    Else
                        rstZAL.Fields("Uwagi").Value = Linia21
                    End If
                End If

                Dim Linia22 As String = "A" & rst.Fields(22).Value 'Wazna
                If Linia22 <> "A" Then
                    Linia22 = Mid(Linia22, 2)
                    If Len(Linia22) > 10 Then
                        rstZAL.Fields("Wazna").Value = Mid(Linia22, 1, 10)
                    Else
                        rstZAL.Fields("Wazna").Value = Linia22
                    End If
                End If

                ' PinStatus is also cut to two characters, while PinKod allows 30.
                Dim Linia23 As String = "A" & rst.Fields(23).Value 'PinStatus
                If Linia23 <> "A" Then
                    Linia23 = Mid(Linia23, 2)
                    If Len(Linia23) > 2 Then
                        rstZAL.Fields("PinStatus").Value = Mid(Linia23, 1, 2)
                    Else
                        rstZAL.Fields("PinStatus").Value = Linia23
                    End If
                End If

                Dim Linia24 As String = "A" & rst.Fields(24).Value 'PinKod
                If Linia24 <> "A" Then
                    Linia24 = Mid(Linia24, 2)
                    If Len(Linia24) > 30 Then
                        rstZAL.Fields("PinKod").Value = Mid(Linia24, 1, 30)
                    Else
                        rstZAL.Fields("PinKod").Value = Linia24
                    End If
                End If

                Dim Linia25 As String = "A" & rst.Fields(25).Value 'PinKarta
                If Linia25 <> "A" Then
                    Linia25 = Mid(Linia25, 2)
                    If Len(Linia25) > 14 Then
                        rstZAL.Fields("PinKarta").Value = Mid(Linia25, 1, 14)
                    Else
                        rstZAL.Fields("PinKarta").Value = Linia25
                    End If
                End If

                ' These three flags are fixed for every imported employee, whatever the sheet
                ' contains.
                rstZAL.Fields("KD").Value = "nie"
                rstZAL.Fields("RCP").Value = "tak"
                rstZAL.Fields("Przepustki").Value = "nie"

                ' Update commits the pending record. A row that fails here is dropped while the
                ' loop moves on.
                rstZAL.Update()

            End If

            ' MoveNext runs for skipped rows too, so the loop ends only at EOF of the sheet.
            rst.MoveNext()

        End While

        ' Each recordset is closed before its own connection.
        rstZAL.Close()
        CnStrzaloga.Close()
        rst.Close()
        cnn.Close()

        ' The End after this message stops the whole application, which is why the user is asked
        ' to restart. Any error skipped above is reported instead of success.
        Dim Komunikat As String = "dane zostały zaimportowane", Styl As MsgBoxStyle = vbInformation
        If Err.Number <> 0 Then Komunikat = "Błąd importu danych" : Styl = vbCritical
        MsgBox(Komunikat & " - proszę ponownie uruchomić program", Styl, "Zalvanix")
        End

    End Sub

    ''' <summary>
    ''' Sends every zaloga record's card to the recorder, one memory slot per record. It counts
    ''' cards sent and cards whose read-back does not match.
    ''' </summary>
    Private Sub Klawisz_wpisz_karty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_wpisz_karty.Click

        On Error Resume Next

        ' Koniec is a member shared with other code and is reset to "nie" before the recorder
        ' exchange starts.
        Koniec = "nie"

        ' Ktora must be between 0 and 250 inclusive. Any other value, for example a negative one,
        ' stops here with a request to pick a line.
        If Ktora >= 0 And Ktora <= 250 Then
        Else
            MsgBox("Proszę wskazać linię", vbCritical, "Zalvanix")
            Exit Sub
        End If

        Dim Zapytanie As Int32

        Zapytanie = MsgBox("Czy chcesz wpisać karty do pamięci rejestratora?", vbOKCancel, "Zalvanix")

        ' MsgBox returns 1 for OK, and the string "1" is converted for the comparison, so Cancel
        ' or closing the box exits.
        If Zapytanie = "1" Then
        Else
            Exit Sub
        End If

        Wpisywany_rekord.Text = ""
        Wpisywany_rekord.Refresh()
        ' The error label doubles as the error counter, incremented at 424, so it must start as
        ' "0" text.
        Wpisywany_blad.Text = "0"
        Wpisywany_blad.Refresh()

        ' This starting value is overwritten from Lp on the first record, and it stays 1 only when
        ' the table is empty.
        Autonumer = "1"
        Dim Ile_kart As Integer = 0

        '------------------------------------------------------------------------------------

        Dim SQLzaloga As String = "SELECT * FROM zaloga ORDER BY Lp"

        Dim CnStrzaloga As New ADODB.Connection
        'Otwieramy połączenie z naszą bazą 
        CnStrzaloga.Open(string_bazy)

        Dim rst As New ADODB.Recordset
        rst.ActiveConnection = CnStrzaloga
        rst.Open(SQLzaloga, CnStrzaloga, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' A State other than 1 means the query did not open, which under skipped errors is the
        ' only sign of a failure.
        If rst.State <> 1 Then
            MsgBox("Nie można odczytać bazy danych", vbCritical, "Zalvanix")
            CnStrzaloga.Close()
            Exit Sub
        End If

        While Not rst.EOF

            ' Lp alone chooses the recorder slot, so a gap or duplicate in Lp leaves a slot
            ' unwritten or writes it twice.
            Autonumer = rst.Fields("Lp").Value

            ' The zero-based slot number is split into a low part and a high part of 256 each. For
            ' example, Lp 1 gives slot 0, so LO is 0 and HI is 0. Lp 300 gives 299, so LO is 43
            ' and HI is 1.
            AdrLO = ((Autonumer - 1) Mod 256)
            AdrHI = ((Autonumer - 1) \ 256)

            ' A blank or null card number is sent as "FFFFFFFF" rather than skipping the slot, so
            ' the slot is still overwritten.
            If "A" & rst.Fields("NumKarty").Value = "A" Then
                Karta = "FFFFFFFF"
            Else
                Karta = rst.Fields("NumKarty").Value
            End If

            ' The same permissions value is sent with every card.
            Uprawnienia = "7F0024FF"
            Wpisywany_rekord.Text = Autonumer
            Wpisywany_rekord.Refresh()

            ' The call takes no arguments and works from the members assigned just above, so they
            ' must be set first. Od6A to Od12A are read right after it returns.
            X_Wpisz_na_adresie()
            ' Ile_kart counts attempts, including cards that later fail the check.
            Ile_kart = Ile_kart + 1

            ' A card passes if it equals the first four read-back parts joined or the first seven
            ' joined. Only when neither matches is it counted as an error.
            If (Od6A & Od7A & Od8A & Od9A) = Karta Then
            Else
                If (Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A) = Karta Then
                Else
                    ' The label text is added to 1 numerically, so "3" becomes 4. The red
                    ' background marks that at least one card failed.
                    Wpisywany_blad.Text = Wpisywany_blad.Text + 1
                    Wpisywany_blad.BackColor = Color.Red
                    Wpisywany_blad.Refresh()

                End If
            End If

            rst.MoveNext()

        End While

        rst.Close()
        CnStrzaloga.Close()

        ' The summary reports the attempted count and the mismatch count read back from the label.
        MsgBox("Wpisywanie kart zostało zakończone " & vbCrLf & vbCrLf & "ilość kart wpisanych   " & Ile_kart & vbCrLf & "ilość błędów   " & Wpisywany_blad.Text, vbInformation, "Wpisywanie wykazu kart")

    End Sub

End Class
End Namespace
