' Manages staff records for the zaloga table behind the TabelaZA grid and an edit frame
' (frmEdycja), and prints the grid or a single card. It also reads a card number from a serial
' reader. A grid click loads one record into the frame, stores its Lp in the shared Autonumer and
' highlights the row; the edit and new-person buttons then switch from browsing (grid enabled) to
' editing (frame enabled), and Anuluj switches back. Autonumer = "99999" marks that no existing
' person is selected. Printing goes through the shared cursors Strona_Wydruku, NrRecDruk and
' Ilosc_rekordow_do_wydrukowania, which the print button resets before each run and
' DrukujDaneOsoby advances one page per call.
Option Explicit On
Imports System.Data.OleDb
Namespace RCP
Partial Public Class Zaloga
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the person whose KodPrac is in the clicked row into the edit frame. Only codes from 1
    ''' to 9999 are accepted. It then shows the photo and, when a dismissal date is set, offers to
    ''' clear that date in the database.
    ''' </summary>
    Private Sub TabelaZA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabelaZA.Click
        'metka pobrania parametrów z listy
        On Error Resume Next
        ' A code of 0 or 10000 and above shows a message and leaves the frame as it was.
        If TabelaZA.CurrentRow.Cells("KodPrac").Value > 0 And TabelaZA.CurrentRow.Cells("KodPrac").Value < 10000 Then Else MsgBox("Proszę wskazać osobę", MsgBoxStyle.Critical, "Zalvanix") : Exit Sub
        ' Clearing first matters because each field assignment below that fails (for example on a
        ' Null value) is skipped by On Error Resume Next, which would otherwise leave the previous
        ' person's value in that box.
        Czyszczenie_ramki_edycja()
        'Wypełnienie ramki edycyji
        TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        TabelaZA.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        '***********************************************************
        Klawisz_Zmiany.Enabled = True
        Klawisz_Drukowanie_danych.Enabled = True
        ' Autonumer keeps the selected Lp for the photo path below and for the range check in
        ' Klawisz_Zmiany_Click.
        Autonumer = TabelaZA.CurrentRow.Cells("KodPrac").Value
        Dim TytType As Integer 'zmienna zwracająca wartość wywolania okna komunikatu 
        Dim sSQL As String = "SELECT * FROM zaloga WHERE [Lp] LIKE " & Autonumer & " AND [RCP] = 'tak' ORDER BY Lp"
        Dim oConn As New ADODB.Connection
        oConn.Open(string_bazy)
        Dim o2Rs As New ADODB.Recordset With {.ActiveConnection = oConn}
        With o2Rs
            ' Cursor type 0 (forward-only) with lock type 3 (optimistic); only the first matching
            ' record is read into the frame.
            .Open(sSQL, oConn, 0, 3)
            txtAutonumer.Text = .Fields("Lp").Value
            ' Numeric addition binds before &, so Lp 42 gives 10000 + 42 = 10042 and the box shows
            ' "S10042".
            txtKodPracownika.Text = "S" & 10000 + .Fields("Lp").Value
            txtNazwisko.Text = .Fields("Nazwisko").Value
            txtImie.Text = .Fields("Imie").Value
            cboDzial.Text = .Fields("Dzial").Value
            txtNumKarty.Text = .Fields("NumKarty").Value
            ' The card number as loaded is kept here; Czyszczenie_ramki_edycja and
            ' Klawisz_Anuluj_Click reset it to an empty string.
            NumerKartyPrzedZmiana = .Fields("NumKarty").Value
            txtPopKarta.Text = .Fields("PopKarta").Value
            txtStanowisko.Text = .Fields("Stanow").Value
            txtZawod.Text = .Fields("Zawod").Value
            txtPesel.Text = .Fields("Pesel").Value
            txtNIP.Text = .Fields("NIP").Value
            txtPoczta.Text = .Fields("Poczta").Value
            txtMiasto.Text = .Fields("Miasto").Value
            txtAdres.Text = .Fields("Adres").Value
            txtMail.Text = .Fields("Mail").Value
            txtTelefon.Text = .Fields("Telefon").Value
            txtDataZatr.Text = .Fields("DataZatr").Value
            txtDataZwol.Text = .Fields("DataZwol").Value

            txtUrlop.Text = .Fields("Urlop").Value
            txtUwagi.Text = .Fields("Uwagi").Value
            txtKodExportu.Text = .Fields("KodExportu").Value
            ' Prefixing "A" turns an empty or Null Progr into plain "A", which selects cboBrak.
            ' "Szab" and "Harm" select their options and load Szablon. Any other value leaves the
            ' cboBrak default set by the clearing above.
            If "A" & .Fields("Progr").Value = "ASzab" Then
                cboSzab.Checked = True
                cboSzablon.Text = .Fields("Szablon").Value
            ElseIf "A" & .Fields("Progr").Value = "AHarm" Then
                cboHarm.Checked = True
                cboSzablon.Text = .Fields("Szablon").Value
            ElseIf "A" & .Fields("Progr").Value = "A" Then
                cboBrak.Checked = True
                cboSzablon.Text = ""
            End If

            ' The recordset is closed before its connection, and both are released, because the
            ' dismissal branch below opens fresh ones.
            .Close()
        End With 'o2rs
        With oConn
            .Close()
        End With 'oconn
        oConn = Nothing
        o2Rs = Nothing

        ' Autonumer 42 gives FolderPlikow\Foto\Z10042.jpg. If the file is missing, the error is
        ' skipped and the box stays empty, since the clearing routine has already removed the old
        ' image.
        Zdjecie.Image = Image.FromFile(FolderPlikow & "\Foto\Z" & 10000 + Autonumer & ".jpg")
        Zdjecie.Refresh()
        ' A date whose first two characters are "20" counts as a dismissal; this is the same test
        ' as the LIKE '20%' filter in Klawisz_Pokaz_zwolnionych_Click.
        If Mid(txtDataZwol.Text, 1, 2) = "20" Then
            TytType = MsgBox("Pracownik zwolniony - czy chcesz anulować zwolnienie", MsgBoxStyle.YesNo, "Zalvanix")
            ' MsgBox returns 7 for No, which leaves the record unchanged, and 6 for Yes.
            If TytType = 7 Then
                Exit Sub
            End If
            If TytType = 6 Then
                ' The same query is reopened with optimistic locking so that DataZwol can be
                ' blanked and written back with Update.
                oConn = New ADODB.Connection
                oConn.Open(string_bazy)
                o2Rs = New ADODB.Recordset With {.ActiveConnection = oConn}
                With o2Rs
                    .Open(sSQL, oConn, 0, 3)
                    .Fields("DataZwol").Value = ""
                    .Update()
                    .Close()
                End With 'o2rs
                With oConn
                    .Close()
                End With 'oconn
                oConn = Nothing
                o2Rs = Nothing
                'Czyść tabele
                TabelaZA.Rows.Clear()
                Czyszczenie_ramki_edycja()
                Wpisanie_zaloga_wszyscy()
            End If
        End If
    End Sub

    ''' <summary>
    ''' F1 (112) calls Wpisanie_zaloga_wszyscy. PageUp (33) and PageDown (34) also move focus to the
    ''' grid. These two keys and the Down (40) and Up (38) arrows all reset the row highlight and
    ''' clear the frame, so a row change never shows the old person's data beside it.
    ''' </summary>
    Private Sub Zaloga_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = 112 Then
            Wpisanie_zaloga_wszyscy()

        ElseIf KeyCode = 33 Then
            TabelaZA.Focus()
            TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White
            Czyszczenie_ramki_edycja()
        ElseIf KeyCode = 34 Then
            TabelaZA.Focus()
            TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White
            Czyszczenie_ramki_edycja()
            'strzałka w dół
        ElseIf KeyCode = 40 Then
            TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White
            Czyszczenie_ramki_edycja()
            'strzałka w górę
        ElseIf KeyCode = 38 Then
            TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White
            Czyszczenie_ramki_edycja()
        End If
    End Sub

    Private Sub Klawisz_Koniec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
        'koniec
        On Error Resume Next
        Close()
    End Sub

    ''' <summary>
    ''' Starts adding a person. In RCP_DEMO mode it first counts every row in zaloga, regardless of
    ''' RCP or dismissal. It then locks the grid, marks "no selected record" and enables the empty
    ''' frame.
    ''' </summary>
    Private Sub Klawisz_Nowy_pracownik_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Nowy_pracownik.Click
        'metka obsługi wciśniecia klawisza nowy pracownik
        On Error Resume Next
        If Jaki_Rodzaj_programu = "RCP_DEMO" Then
            'metka pobrania parametrów z bazy
            Dim sSQL1 As String
            Dim num As String
            sSQL1 = "SELECT * FROM zaloga ORDER BY Lp"
            Dim oConn1 As New ADODB.Connection
            oConn1.Open(string_bazy)
            'rekordset strona 1
            Dim o1Rs1 As New ADODB.Recordset With {.ActiveConnection = oConn1}
            With o1Rs1
                ' Cursor type 3 (static) is used because it makes RecordCount return the actual
                ' row count.
                .Open(sSQL1, oConn1, 3, 3)
                num = .RecordCount
                .Close()
            End With 'o1rs1
            With oConn1
                .Close()
            End With 'oconn
            ' A count of 11 or more stops the add with a message; a smaller count continues.
            If num < 11D Then
            Else
                MsgBox("wersja demo programu może obsługiwać maksymalnie 10 pracowników", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
        End If
        'koniec sprawdzania wersji demo
        TabelaZA.Enabled = False
        cboSzablon.Text = ""
        cboSzablon.Enabled = True
        ' "99999" fails the 1 to 9998 check in Klawisz_Zmiany_Click, so the change button does
        ' nothing while a new person is being entered.
        Autonumer = "99999"
        Czyszczenie_ramki_edycja()
        frmEdycja.Enabled = True
    End Sub

    Private Sub Klawisz_Zmiany_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Zmiany.Click
        'metka obsługi wciśniecia klawisza zmiany danych pracownika
        On Error Resume Next
        ' Only a loaded record (Autonumer from 1 to 9998) switches to editing; after Anuluj or a
        ' new-person click, Autonumer is "99999" and nothing happens.
        If Autonumer > 0 And Autonumer < 9999 Then
            frmEdycja.Enabled = True
            TabelaZA.Enabled = False
            Klawisz_Drukowanie_karty.Enabled = True
        End If
    End Sub

    Private Sub Klawisz_Zwolnienie_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Zwolnienie.Click
        'metka obsługi wciśniecia klawisza dodaj daty zwolnienia
        On Error Resume Next
        ' Only fills the box with Dzisiaj; nothing is written to the database here.
        txtDataZwol.Text = Dzisiaj
        txtDataZwol.Refresh()
    End Sub

    Private Sub Klawisz_Anuluj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Anuluj.Click
        'metka obsługi wciśnięcia klawisza anuluj wszystkie działania
        On Error Resume Next
        ' Returns to browse mode: the frame is disabled and cleared, the grid is enabled again,
        ' and the selection marker and saved card number are reset.
        frmEdycja.Enabled = False
        Czyszczenie_ramki_edycja()
        Autonumer = "99999"
        TabelaZA.Enabled = True
        NumerKartyPrzedZmiana = ""
    End Sub

    ''' <summary>
    ''' Refills the grid with dismissed RCP staff only. Each row is numbered from 1 in column 0, and
    ''' the columns are ordinal, "Nazwisko Imie", Dzial, Lp, NumKarty and KodExportu.
    ''' DrukujDaneOsoby prints cells 0, 1, 4 and 5 of these rows.
    ''' </summary>
    Private Sub Klawisz_Pokaz_zwolnionych_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Pokaz_zwolnionych.Click
        'metka pokazania pracownikow zwolnionych
        On Error Resume Next
        TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White
        Czyszczenie_ramki_edycja()
        TabelaZA.Rows.Clear()
        TabelaZA.Refresh()
        Dim Tytuly As Integer
        Dim sSQL1 As String = "SELECT * FROM zaloga WHERE [DataZwol] LIKE'20%' AND [RCP] = 'tak' ORDER BY Lp"
        Dim oConn1 As New ADODB.Connection
        oConn1.Open(string_bazy)
        'rekordset strona 1
        Dim o1Rs1 As New ADODB.Recordset With {.ActiveConnection = oConn1}
        With o1Rs1
            ' A static cursor (3) makes the RecordCount > 0 test valid before looping.
            .Open(sSQL1, oConn1, 3, 3)
            Tytuly = 1
            If .RecordCount > 0 Then
                Do Until .EOF = True
                    TabelaZA.Rows.Add(Tytuly, .Fields("Nazwisko").Value & " " & .Fields("Imie").Value, .Fields("Dzial").Value, .Fields("Lp").Value, .Fields("NumKarty").Value, .Fields("KodExportu").Value)

                    Tytuly = Tytuly + 1
                    .MoveNext()
                Loop
            End If
            .Close()
        End With 'o1rs1
        With oConn1
            .Close()
        End With 'oconn
        oConn1 = Nothing
        o1Rs1 = Nothing
    End Sub

    ''' <summary>
    ''' Resets every edit field and sets the program option back to cboBrak. It also removes the
    ''' photo, so the handlers that load, cancel or print all start from a blank frame.
    ''' </summary>
    Private Sub Czyszczenie_ramki_edycja()
        'czyszczenie ramki edycji
        On Error Resume Next
        'Czyszczę ramkę edycji
        NumerKartyPrzedZmiana = ""
        txtNazwisko.Text = ""
        txtImie.Text = ""
        txtNumKarty.Text = ""
        txtPopKarta.Text = ""
        txtAutonumer.Text = ""
        txtKodPracownika.Text = ""
        cboDzial.Text = ""
        txtStanowisko.Text = ""
        txtZawod.Text = ""
        txtPesel.Text = ""
        txtNIP.Text = ""
        txtPoczta.Text = ""
        txtMiasto.Text = ""
        txtAdres.Text = ""
        txtMail.Text = ""
        txtTelefon.Text = ""
        txtDataZatr.Text = ""
        txtDataZwol.Text = ""
        cboSzablon.Text = ""
        txtUrlop.Text = ""
        txtUwagi.Text = ""
        txtKodExportu.Text = ""
        cboSzab.Checked = False
        cboHarm.Checked = False
        cboBrak.Checked = True
        ' The image is detached before Dispose so the PictureBox never paints a disposed image.
        ' When there is no image, the Dispose error is skipped by On Error Resume Next.
        Dim tmpObrazek5 As Image = Zdjecie.Image
        Zdjecie.Image = Nothing
        tmpObrazek5.Dispose()
    End Sub

    Private Sub Klawisz_Drukowanie_karty_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Drukowanie_karty.Click
        'druk pojedynczej karty wraz ze zdjęciem i danymi personalnymi
        On Error Resume Next
        ' Disposing the photo releases the file that Image.FromFile keeps open.
        Dim tmpObrazek3 As Image = Zdjecie.Image
        Zdjecie.Image = Nothing
        tmpObrazek3.Dispose()
        ' The frame's values go into the shared Druk_karty_* variables that the Drukowanie_karty
        ' dialog is shown with. Kod receives the Lp, not the "S" code.
        Druk_karty_Nazwisko = txtNazwisko.Text
        Druk_karty_Imie = txtImie.Text
        Druk_karty_Dzial = cboDzial.Text
        Druk_karty_Stanowisko = txtStanowisko.Text
        Druk_karty_Karta = txtNumKarty.Text
        Druk_karty_Wazna = ""
        Druk_karty_Kod = txtAutonumer.Text
        Druk_karty_Uwagi = txtUwagi.Text
        RCP.Drukowanie_karty.ShowDialog()
    End Sub

    Private Sub Klawisz_Drukowanie_danych_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Drukowanie_danych.Click
        'metka druku danych pracownika
        Dim DrukSzab As String
        DrukSzab = "nie"

        ' The page counter and the row cursor must be reset here; DrukujDaneOsoby continues from
        ' whatever values they hold.
        Strona_Wydruku = 1
        Ilosc_rekordow_do_wydrukowania = TabelaZA.Rows.Count
        NrRecDruk = 0
        PrintDialogOsoba.PrinterSettings.DefaultPageSettings.Landscape = False
        PrintDialogOsoba.AllowCurrentPage = False
        PrintDialogOsoba.AllowPrintToFile = False
        PrintDialogOsoba.AllowSelection = False
        PrintDialogOsoba.AllowSomePages = False
        PrintDialogOsoba.PrinterSettings.Copies = 1

        PrintDocumentOsoba.DefaultPageSettings.Landscape = False
        Try
            ' Removing and then adding the handler keeps exactly one subscription. Without the
            ' removal, each click would add another handler, and one page event would draw the
            ' rows several times.
            RemoveHandler PrintDocumentOsoba.PrintPage, AddressOf DrukujDaneOsoby
            AddHandler PrintDocumentOsoba.PrintPage, AddressOf DrukujDaneOsoby
            If PrintDialogOsoba.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The printer chosen in the dialog is copied to the document before printing;
                ' Cancel leaves without printing.
                PrintDocumentOsoba.PrinterSettings = PrintDialogOsoba.PrinterSettings
                Refresh()
                PrintDocumentOsoba.Print()
            Else
                Exit Sub
            End If
        Catch
            MsgBox("Błąd drukowania", MsgBoxStyle.Critical, "Zalvanix")
        End Try
    End Sub

    ''' <summary>
    ''' Draws one page of the grid list in millimetres and is called once per page. Page 1 has a
    ''' title with the date and time at y = 10 and headings at 19, then rows from y = 25 every 4 mm.
    ''' Later pages start rows at y = 10. A page ends once y passes 270, so page 1 takes 62 rows (25
    ''' + 62·4 = 273) and each later page takes 66 (10 + 66·4 = 274).
    ''' </summary>
    Private Sub DrukujDaneOsoby(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        'metka druku danych pracownika
        On Error Resume Next
        ev.Graphics.PageUnit = GraphicsUnit.Millimeter
        Dim Pioniowo As Integer
        Pioniowo = 0
        Dim CzcionkaBold As New Font("Arial", 8, FontStyle.Bold)
        Dim CzcionkaZwykla As New Font("Arial", 8, FontStyle.Regular)
        ' More pages are assumed until the last grid row is drawn; only that case sets
        ' HasMorePages to False.
        ev.HasMorePages = True
        If Strona_Wydruku = 1 Then
            '*********STRONA 1 *****************************************************************************
            Pioniowo = 10
            ev.Graphics.DrawString("Zestawienie kart", CzcionkaBold, Brushes.Black, 20, Pioniowo)
            ev.Graphics.DrawString(Dzisiaj, CzcionkaZwykla, Brushes.Black, 90, Pioniowo)
            ev.Graphics.DrawString(TimeString, CzcionkaZwykla, Brushes.Black, 120, Pioniowo)
            Pioniowo = Pioniowo + 9
            'pozycja listy numerycznej
            ev.Graphics.DrawString("Lp", CzcionkaZwykla, Brushes.Black, 10, Pioniowo)
            ev.Graphics.DrawString("Nazwisko", CzcionkaZwykla, Brushes.Black, 20, Pioniowo)
            ev.Graphics.DrawString("Karta", CzcionkaZwykla, Brushes.Black, 120, Pioniowo)
            ev.Graphics.DrawString("Kod exportu", CzcionkaZwykla, Brushes.Black, 150, Pioniowo)
            Pioniowo = Pioniowo + 6
            Do
                ev.Graphics.DrawString(TabelaZA.Rows(NrRecDruk).Cells(0).Value, CzcionkaZwykla, Brushes.Black, 10, Pioniowo)
                ev.Graphics.DrawString(TabelaZA.Rows(NrRecDruk).Cells(1).Value, CzcionkaZwykla, Brushes.Black, 20, Pioniowo)
                ev.Graphics.DrawString(TabelaZA.Rows(NrRecDruk).Cells(4).Value, CzcionkaZwykla, Brushes.Black, 120, Pioniowo)
                ev.Graphics.DrawString(TabelaZA.Rows(NrRecDruk).Cells(5).Value, CzcionkaZwykla, Brushes.Black, 150, Pioniowo)
                NrRecDruk = NrRecDruk + 1
                Pioniowo = Pioniowo + 4
                If NrRecDruk >= Ilosc_rekordow_do_wydrukowania Then
                    ev.HasMorePages = False
                    Exit Do
                End If
                If Pioniowo > 270 Then
                    Exit Do
                End If
            Loop
            ' Only page 1 advances Strona_Wydruku, so every later call uses the shorter layout
            ' without headings in the Else branch.
            Strona_Wydruku = Strona_Wydruku + 1
        Else ' Jeżeli nie pierwsza to znaczy że druga kolejna
            Pioniowo = 10
            '*********STRONA Nastepna *****************************************************************************
            Do
                ev.Graphics.DrawString(TabelaZA.Rows(NrRecDruk).Cells(0).Value, CzcionkaZwykla, Brushes.Black, 10, Pioniowo)
                ev.Graphics.DrawString(TabelaZA.Rows(NrRecDruk).Cells(1).Value, CzcionkaZwykla, Brushes.Black, 20, Pioniowo)
                ev.Graphics.DrawString(TabelaZA.Rows(NrRecDruk).Cells(4).Value, CzcionkaZwykla, Brushes.Black, 120, Pioniowo)
                ev.Graphics.DrawString(TabelaZA.Rows(NrRecDruk).Cells(5).Value, CzcionkaZwykla, Brushes.Black, 150, Pioniowo)
                NrRecDruk = NrRecDruk + 1
                Pioniowo = Pioniowo + 4
                If NrRecDruk >= Ilosc_rekordow_do_wydrukowania Then
                    ev.HasMorePages = False
                    Exit Do
                End If
                If Pioniowo > 270 Then
                    Exit Do
                End If
            Loop
        End If
        CzcionkaBold.Dispose()
        CzcionkaZwykla.Dispose()
    End Sub

    ''' <summary>
    ''' Clears the card box and shows progress on Tasma (1 during the read, 0 after). Only reader
    ''' type "3" is read. The result is copied into txtNumKarty only when it is exactly 8 characters
    ''' long.
    ''' </summary>
    Private Sub Klawisz_Czytaj_karte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Czytaj_karte.Click
        'Metka czytania karty
        On Error Resume Next
        txtNumKarty.Text = ""
        Refresh()
        KartaX = 0
        Tasma.Minimum = 0
        Tasma.Maximum = 3
        Tasma.Value = 1
        If RodzajCzytnika = "3" Then Czytnik_kart_USB_odczyt_karty() Else MsgBox("Czytnik kart nie jest zainstalowany", MsgBoxStyle.Critical, "Zalvanix")
        ' A result shorter than 8 characters, or equal to "00000000", is discarded so that the box
        ' ends up empty.
        If Len(KartaX) < 8 Or KartaX = "00000000" Then KartaX = ""
        Tasma.Value = 0
        If Len(KartaX) = 8 Then
            txtNumKarty.Text = KartaX
            txtNumKarty.Refresh()
        Else
            txtNumKarty.Text = ""
            txtNumKarty.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Opens the serial port PortCz, sends a fixed 8-byte command, waits briefly, reads an 8-byte
    ''' reply if one has arrived, and closes the port. The card number is built from reply bytes 3
    ''' to 6.
    ''' </summary>
    Private Sub Czytnik_kart_USB_odczyt_karty()
        'metka obsługuje czytanie karty
        On Error Resume Next
        ' Od1 to Od8 are preset to "0" so that a missing or short reply still leaves defined
        ' values for the conversion at the end.
        Od1 = "0"
        Od2 = "0"
        Od3 = "0"
        Od4 = "0"
        Od5 = "0"
        Od6 = "0"
        Od7 = "0"
        Od8 = "0"
        SerialPort1.PortName = PortCz
        SerialPort1.Open()
        Dim komenda As Byte()
        Dim tekstKomendy As String = Chr(235) & Chr(187) & Chr(155) & vbNullChar & vbNullChar & vbNullChar & vbNullChar & vbNullChar
        komenda = System.Text.Encoding.Default.GetBytes(tekstKomendy)
        SerialPort1.Write(komenda, 0, komenda.Length)
        ' The reader gets one 20 ms wait, with no retry; a slower reply is not read in this call.
        Sleep(20)
        ' All eight bytes are read only when at least eight are waiting. Otherwise the "0" presets
        ' are kept.
        If SerialPort1.BytesToRead() >= 8 Then
            Od1 = SerialPort1.ReadByte()
            Od2 = SerialPort1.ReadByte()
            Od3 = SerialPort1.ReadByte()
            Od4 = SerialPort1.ReadByte()
            Od5 = SerialPort1.ReadByte()
            Od6 = SerialPort1.ReadByte()
            Od7 = SerialPort1.ReadByte()
            Od8 = SerialPort1.ReadByte()
        End If
        SerialPort1.Close()

        '************************************************************************************

        KartaX = Dec_Hex(CStr(Od3)) & Dec_Hex(CStr(Od4)) & Dec_Hex(CStr(Od5)) & Dec_Hex(CStr(Od6))
    End Sub

End Class
End Namespace
