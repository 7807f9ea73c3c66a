' Builds a one-day attendance list for a single department or for all staff, and can print it or
' export it to an Excel sheet. On load, TabelaDZ is filled with the departments allowed by
' StatusPin. Clicking a department stores its name in NazwaDzialu, which Klawisz_Szukaj_Click uses
' to query staff. For each employee without a dismissal date, that employee's Fil2010 record for
' the chosen day becomes one TabelaLO row: an absence label plus eight events formatted by
' Zdarzenie. Printing and export both read TabelaLO back by column index 0–9, so a search must run
' first.
Imports System.Windows.Forms
Namespace RCP
Public Class ListaOb
    'Wyszukiwanie i drukowanie Listy obecności

    Dim Now As Date = Date.Now
    ''' <summary>
    ''' Zero-pads by adding 100 and keeping two characters from position 2: month 3 gives 103, and
    ''' Mid returns "03". The initializer runs once when the form is created, so the value stays
    ''' fixed while the form is open.
    ''' </summary>
    Dim Dzisiaj As String = Now.Year & "-" & Mid((Now.Month + 100), 2, 2) & "-" & Mid((Now.Day + 100), 2, 2)
    ''' <summary>
    ''' Same padding without separators, so 5 March of year Y becomes Y followed by "0305".
    ''' </summary>
    Dim Dzis_DEC As String = Now.Year & Mid((Now.Month + 100), 2, 2) & Mid((Now.Day + 100), 2, 2)
    Dim KodSzablonu As String = ""
    'Drukowanie
    Dim NrRecDruk As Integer = "0"
    ''' <summary>
    ''' Row count captured when printing starts; the page handler compares NrRecDruk against it to
    ''' decide whether more pages follow.
    ''' </summary>
    Dim Ilosc_rekordow_do_wydrukowania As Integer = "0"
    ''' <summary>
    ''' Page counter; only page 1 gets the title and column headers.
    ''' </summary>
    Dim Strona_Wydruku As Integer = "0"
    ''' <summary>
    ''' Set by TabelaDZ_Click and cleared at the end of every search. Unless "all employees" is
    ''' checked, a department must be clicked again before each search.
    ''' </summary>
    Dim NazwaDzialu As String = ""
    'Zmienne używane przez arkusz XLS do połączeń
    Dim Scieszka_do_XLS = ""

    ''' <summary>
    ''' With On Error Resume Next, any failing step is skipped silently. The export button is hidden
    ''' when Blokada_Excel is "tak".
    ''' </summary>
    Private Sub ListaOb_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        If Blokada_Excel = "tak" Then Klawisz_Export.Visible = False
        TabelaDZ.Rows.Clear() : TabelaLO.Rows.Clear()
        Call Wpisanie_nazwy_dzialow_LO()
    End Sub
    ''' <summary>
    ''' Fills TabelaDZ with the departments the user may list. StatusPin "2" gets only their own
    ''' department, looked up by name. Status "6" gets the Opis_B values of info rows marked
    ''' Uprawnienia for their code. Any other status gets every department. Single quotes are
    ''' doubled so a name containing an apostrophe stays a valid LIKE literal.
    ''' </summary>
    Private Sub Wpisanie_nazwy_dzialow_LO()
        On Error Resume Next
        TabelaDZ.Rows.Clear()
        Dim Conn As ADODB.Connection = New ADODB.Connection
        Conn.Open(Zmienne_publiczne.string_bazy)
        Dim SttP As String = ""
        Dim RecS As ADODB.Recordset
        Dim Rysownik_filtr As String

        Dim sKom As String = ""
        RecS = New ADODB.Recordset
        RecS.ActiveConnection = Conn
        If StatusPin = "2" Then
            '  Nazwa Działu kierownika
            sKom = "SELECT * FROM dzial WHERE [Nazwa] LIKE '" & Replace(Osoba_zalogowana_dzial, "'", "''") & "' "
            RecS.Open(sKom, Conn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            Do While RecS.EOF = False
                SttP = ""
                SttP = RecS.Fields.Item("Nazwa").Value
                TabelaDZ.Rows.Add(SttP)
                RecS.MoveNext()
            Loop
            RecS.Close()

        Else
            If StatusPin = "6" Then

                ' Each matching info row is a permission entry whose Opis_B holds the department
                ' name to show, in Lp order.
                Rysownik_filtr = "SELECT * FROM info WHERE [Opis] LIKE 'Uprawnienia' AND [Opis_A] LIKE '" & Replace(Osoba_zalogowana_kod, "'", "''") & "' ORDER BY Lp"
                Dim rec_f As ADODB.Recordset
                rec_f = New ADODB.Recordset
                rec_f.ActiveConnection = Conn
                rec_f.Open(Rysownik_filtr, Conn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                Do While rec_f.EOF = False
                    TabelaDZ.Rows.Add(rec_f.Fields.Item("Opis_B").Value)
                    rec_f.MoveNext()
                Loop
                rec_f.Close()

            Else
                '  Wszystkie Działy
                sKom = "SELECT * FROM dzial"
                Dim Nazwaac As String
                RecS.Open(sKom, Conn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                ' With a static cursor RecordCount is known up front. An empty dzial table yields
                ' the single row "wszyscy pracownicy", which, when clicked, becomes NazwaDzialu
                ' and is matched literally against the Dzial column.
                If RecS.RecordCount > 0 Then
                    Do While RecS.EOF = False
                        Nazwaac = ""
                        Nazwaac = RecS.Fields.Item("Nazwa").Value
                        TabelaDZ.Rows.Add(Nazwaac)
                        RecS.MoveNext()
                    Loop
                Else
                    TabelaDZ.Rows.Add("wszyscy pracownicy")
                End If
                RecS.Close()
            End If
        End If
        ' The recordsets are closed in each branch before the shared connection is closed here.
        Conn.Close()
    End Sub
    Private Sub Klawisz_Koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
        Close()
    End Sub

    ''' <summary>
    ''' Highlights the clicked cell. The date is built from characters 1–4, 6–7 and 9–10 of the
    ''' date's string form, which gives yyyyMMdd only when that form is yyyy-MM-dd. DzienKolumny
    ''' takes the hour and minute digits of the clicked cell, so "07:45we" gives "0745".
    ''' </summary>
    Private Sub TabelaLO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabelaLO.Click
        On Error Resume Next
        TabelaLO.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        TabelaLO.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        Dim Data_DEC As String = ""
        Data_DEC = Mid(DataListy.Value, 1, 4) & Mid(DataListy.Value, 6, 2) & Mid(DataListy.Value, 9, 2)
        Dim DzienKolumny As String = ""
        DzienKolumny = Mid(TabelaLO.CurrentCell.Value, 1, 2) & Mid(TabelaLO.CurrentCell.Value, 4, 2)
        Dim JEDYKAKARTA As String = ""
        JEDYKAKARTA = TabelaLO.CurrentRow.Cells("Numer_karty").Value
        ' An 8-character card number is padded to 14 characters, e.g. "12345678" becomes
        ' "12345678000000"; other lengths are kept as they are.
        If Len(JEDYKAKARTA) = 8 Then JEDYKAKARTA = JEDYKAKARTA & "000000"

        Dim popkarta As String = ""
        popkarta = TabelaLO.CurrentRow.Cells("Poprzednia_karta").Value
        If Len(popkarta) = 8 Then popkarta = popkarta & "000000"
    End Sub

    ''' <summary>
    ''' Rows already in TabelaLO belong to the previous department, so they are cleared when another
    ''' department is picked.
    ''' </summary>
    Private Sub TabelaDZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabelaDZ.Click
        TabelaLO.Rows.Clear()
        TabelaDZ.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        TabelaDZ.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        NazwaDzialu = TabelaDZ.CurrentRow.Cells(0).Value
    End Sub

    ''' <summary>
    ''' Runs the search. Each employee with RCP 'tak' becomes one TabelaLO row, built from their
    ''' Fil2010 record for the day chosen in DataListy.
    ''' </summary>
    Private Sub Klawisz_Szukaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Szukaj.Click
        On Error Resume Next
        TabelaLO.Rows.Clear()
        ' A search is refused when neither a department is selected nor "all employees" is
        ' checked.
        If Len(NazwaDzialu) = 0 And ch_wszyscy_pracownicy.Checked = False Then
            MsgBox("Proszę wskazać dział", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        Dim Polecenie_LO As String = ""
        If ch_wszyscy_pracownicy.Checked = True Then
            ' Only employees with RCP = 'tak' are listed, in Lp order, which is also the row order
            ' printed and exported.
            Polecenie_LO = "SELECT * FROM zaloga WHERE [RCP] = 'tak' ORDER BY Lp"
        Else
            Polecenie_LO = "SELECT * FROM zaloga WHERE [Dzial] LIKE '" & Replace(NazwaDzialu, "'", "''") & "'  AND [RCP] = 'tak' ORDER BY Lp"
        End If
        Dim cnn As New ADODB.Connection
        cnn.Open(Zmienne_publiczne.string_bazy)
        Dim rs As New ADODB.Recordset
        rs.ActiveConnection = cnn
        ' A forward-only cursor is enough because the staff rows are read once, in order.
        rs.Open(Polecenie_LO, cnn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
        Do While rs.EOF = False
            Dim Nr_karty As String = ""
            Nr_karty = rs.Fields.Item("NumKarty").Value
            Dim Nr_popkarty As String = ""
            Nr_popkarty = rs.Fields.Item("PopKarta").Value
            'zasobnik na dane
            Dim Data As String = ""
            Dim LnP As String = ""
            Dim NieOb As String = ""
            ' Same +100 padding as Dzisiaj, giving yyyy-MM-dd; it must match the text form of the
            ' Fil2010 Data column exactly, because it is compared with =.
            Data = "" & DataListy.Value.Year & "-" & Mid((DataListy.Value.Month + 100), 2, 2) & "-" & Mid((DataListy.Value.Day + 100), 2, 2)
            ' Prefixing "A" makes an empty DataZwol compare equal to "A", so only employees
            ' without a dismissal date get a row.
            If "A" & rs.Fields.Item("DataZwol").Value = "A" Then
                LnP = rs.Fields.Item("Lp").Value
                Dim Rec1RCP_dodatki As ADODB.Recordset
                ' A day record is found by Autonumer equal to the employee's Lp together with the
                ' formatted date.
                Dim SQL_RCP As String = "SELECT * FROM Fil2010 WHERE [Autonumer] = '" + Replace(LnP, "'", "''") + "' AND [Data] = '" + Data + "'"
                Rec1RCP_dodatki = New ADODB.Recordset
                Rec1RCP_dodatki.ActiveConnection = cnn
                Rec1RCP_dodatki.Index = "Fil2010AutonumerData"
                Rec1RCP_dodatki.Open(SQL_RCP, cnn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
                NieOb = ""
                ' With no record for that day, the row holds only the name and an empty absence,
                ' and the event columns stay blank.
                If Rec1RCP_dodatki.EOF Then
                    TabelaLO.Rows.Add(rs.Fields.Item("Nazwisko").Value & " " & rs.Fields.Item("Imie").Value, NieOb)
                Else
                ' Flags are tested in a fixed order and the first one equal to 1 decides the
                ' label. If both Nb_Ch and Nb_D are 1, the result is "Zwoln.lek." because Nb_Ch is
                ' tested first. When no flag is 1, the label stays empty.
                If "A" & Rec1RCP_dodatki.Fields.Item("Nb_Uw").Value = "A1" Then
                    NieOb = "urlop"
                Else
                    If "A" & Rec1RCP_dodatki.Fields.Item("Nb_Um").Value = "A1" Then
                        NieOb = "urlop"
                    Else
                        If "A" & Rec1RCP_dodatki.Fields.Item("Nb_Uy").Value = "A1" Then
                            NieOb = "urlop"
                        Else
                            If "A" & Rec1RCP_dodatki.Fields.Item("Nb_Ub").Value = "A1" Then
                                NieOb = "urlop"
                            Else
                                If "A" & Rec1RCP_dodatki.Fields.Item("Nb_Zp").Value = "A1" Then
                                    NieOb = "urlop"
                                Else
                                    If "A" & Rec1RCP_dodatki.Fields.Item("Nb_Zn").Value = "A1" Then
                                        NieOb = "urlop"
                                    Else
                                        If "A" & Rec1RCP_dodatki.Fields.Item("Nb_Ch").Value = "A1" Then
                                            NieOb = "Zwoln.lek."
                                        Else
                                            If "A" & Rec1RCP_dodatki.Fields.Item("Nb_Op").Value = "A1" Then
                                                NieOb = "urlop"
                                            Else
                                                If "A" & Rec1RCP_dodatki.Fields.Item("Nb_NU").Value = "A1" Then
                                                    NieOb = "NU"
                                                Else
                                                    If "A" & Rec1RCP_dodatki.Fields.Item("Nb_NN").Value = "A1" Then
                                                        NieOb = "NN"
                                                    Else
                                                        If "A" & Rec1RCP_dodatki.Fields.Item("Nb_D").Value = "A1" Then
                                                            NieOb = "delegacja"
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' Ten cells: name, absence label, then events Zdarz1–Zdarz8 each passed through
                ' Zdarzenie. Printing and export read these positions as indexes 0–9, so this
                ' order must not change.
                TabelaLO.Rows.Add(rs.Fields.Item("Nazwisko").Value & " " & rs.Fields.Item("Imie").Value, _
               NieOb, Zdarzenie(Rec1RCP_dodatki.Fields.Item("Zdarz1").Value), Zdarzenie(Rec1RCP_dodatki.Fields.Item("Zdarz2").Value), Zdarzenie(Rec1RCP_dodatki.Fields.Item("Zdarz3").Value), _
              Zdarzenie(Rec1RCP_dodatki.Fields.Item("Zdarz4").Value), Zdarzenie(Rec1RCP_dodatki.Fields.Item("Zdarz5").Value), _
             Zdarzenie(Rec1RCP_dodatki.Fields.Item("Zdarz6").Value), Zdarzenie(Rec1RCP_dodatki.Fields.Item("Zdarz7").Value), _
            Zdarzenie(Rec1RCP_dodatki.Fields.Item("Zdarz8").Value))
                End If
                ' The day recordset is opened again for every employee, so it is closed and
                ' released inside the loop.
                Rec1RCP_dodatki.Close() : Rec1RCP_dodatki = Nothing
            End If
            rs.MoveNext()
        Loop
        rs.Close()
        cnn.Close()
        ' Clearing the department forces a new click in TabelaDZ before the next department
        ' search.
        NazwaDzialu = ""
    End Sub
    ''' <summary>
    ''' Turns an event code into display text. The first four characters are hhmm, and characters
    ''' 5–6 give the kind: 10 "we", 11 "weS", 20 "wy", 21 "wyS". So "074510" becomes "07:45we" and
    ''' "163020" becomes "16:30wy". An empty value returns "". Any other kind code leaves the result
    ''' unassigned (Nothing), which shows as a blank cell.
    ''' </summary>
    Public Function Zdarzenie(ByVal Znak) As Object
        On Error Resume Next
        If "A" & Znak = "A" Then
            Zdarzenie = ""
        Else
            If Mid(Znak, 5, 2) = "10" Then
                Zdarzenie = Mid(Znak, 1, 2) & ":" & Mid(Znak, 3, 2) & "we"
            Else
                If Mid(Znak, 5, 2) = "11" Then
                    Zdarzenie = Mid(Znak, 1, 2) & ":" & Mid(Znak, 3, 2) & "weS"
                Else
                    If Mid(Znak, 5, 2) = "20" Then
                        Zdarzenie = Mid(Znak, 1, 2) & ":" & Mid(Znak, 3, 2) & "wy"
                    Else
                        If Mid(Znak, 5, 2) = "21" Then
                            Zdarzenie = Mid(Znak, 1, 2) & ":" & Mid(Znak, 3, 2) & "wyS"
                        End If
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Results shown belong to the old date, so changing DataListy clears them and whitens the
    ''' department selection.
    ''' </summary>
    Private Sub DataListy_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataListy.ValueChanged
        On Error Resume Next
        TabelaLO.Rows.Clear()
        TabelaDZ.RowsDefaultCellStyle.SelectionBackColor = Color.White
    End Sub
    ''' <summary>
    ''' The counters are reset before each job because DrukujListeObecnosci continues from them
    ''' across pages.
    ''' </summary>
    Private Sub Klawisz_drukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_drukuj.Click
        Strona_Wydruku = 1
        Ilosc_rekordow_do_wydrukowania = TabelaLO.Rows.Count
        NrRecDruk = 0
        ' Ustawienia drukarki
        Me.PrintDialog_LO.PrinterSettings.DefaultPageSettings.Landscape = False
        Me.PrintDialog_LO.AllowCurrentPage = False
        Me.PrintDialog_LO.AllowPrintToFile = False
        Me.PrintDialog_LO.AllowSelection = False
        Me.PrintDialog_LO.AllowSomePages = False
        Me.PrintDialog_LO.PrinterSettings.Copies = 1
        Me.PrintDocument_LO.DefaultPageSettings.Landscape = False
        Try
            ' Removing the handler before adding it keeps exactly one subscription after repeated
            ' clicks. Two subscriptions would run the page handler twice per page and advance
            ' NrRecDruk twice.
            RemoveHandler PrintDocument_LO.PrintPage, AddressOf Me.DrukujListeObecnosci
            AddHandler PrintDocument_LO.PrintPage, AddressOf Me.DrukujListeObecnosci
            ' Cancelling the dialog returns without printing anything.
            If Me.PrintDialog_LO.ShowDialog() = DialogResult.OK Then
                Me.PrintDocument_LO.PrinterSettings = Me.PrintDialog_LO.PrinterSettings
                PrintDocument_LO.Print()
            Else
                Exit Sub
            End If

        Catch
            MsgBox("Błąd drukowania", MsgBoxStyle.Critical, "Zalvanix")
        End Try
    End Sub
    ''' <summary>
    ''' Called once per printed page. PageUnit is millimetres, so every coordinate is in mm: the
    ''' name starts 20 mm from the left, and each row is 4 mm tall.
    ''' </summary>
    Private Sub DrukujListeObecnosci(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        On Error Resume Next
        ev.Graphics.PageUnit = GraphicsUnit.Millimeter
        Dim CzcionkaWiersza As New Font("Arial", 8, FontStyle.Regular)
        Dim Polozenie As Integer = 0
        ' Assumed true until the last row is drawn; returning with true makes the framework call
        ' this handler again for the next page.
        ev.HasMorePages = True
        ' Page 1 puts the title at y 10 and the headers at y 19, and its rows start at 25. It ends
        ' once the position passes 270 after 62 rows, since 25+4×62 = 273. Later pages start at 10
        ' and hold 66 rows, since 10+4×66 = 274.
        If Strona_Wydruku = 1 Then
            Polozenie = 10
            ev.Graphics.DrawString("Lista obecności", _
                                   New Font("Arial", 8, FontStyle.Bold), Brushes.Black, 20, Polozenie)
            ev.Graphics.DrawString(Mid(DataListy.Value, 1, 10), _
                                 New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 80, Polozenie)
            ' The department printed is the one currently highlighted in TabelaDZ, read at print
            ' time.
            ev.Graphics.DrawString(TabelaDZ.CurrentRow.Cells(0).Value, _
                                New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 120, Polozenie)
            Polozenie = Polozenie + 9
            ev.Graphics.DrawString("Nazwisko i Imię", _
                                    New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 20, Polozenie)
            ev.Graphics.DrawString("Nieobecnosci", _
                                   New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 70, Polozenie)
            ev.Graphics.DrawString("1", _
                                   New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 90, Polozenie)
            ev.Graphics.DrawString("2", _
                                  New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 103, Polozenie)
            ev.Graphics.DrawString("3", _
                                  New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 116, Polozenie)
            ev.Graphics.DrawString("4", _
                                 New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 129, Polozenie)
            ev.Graphics.DrawString("5", _
                              New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 142, Polozenie)
            ev.Graphics.DrawString("6", _
                              New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 155, Polozenie)
            ev.Graphics.DrawString("7", _
                                New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 168, Polozenie)
            ev.Graphics.DrawString("8", _
                                 New Font("Arial", 8, FontStyle.Regular), Brushes.Black, 181, Polozenie)
            Polozenie = Polozenie + 6

            Do
                ' With zero rows, Rows(0) fails and the error is skipped. NrRecDruk then becomes
                ' 1, which is ≥ 0, so the job ends after the header page.
                ev.Graphics.DrawString(TabelaLO.Rows(NrRecDruk).Cells(0).Value, _
                                        CzcionkaWiersza, Brushes.Black, 20, Polozenie)
                ev.Graphics.DrawString(TabelaLO.Rows(NrRecDruk).Cells(1).Value, _
                                       CzcionkaWiersza, Brushes.Black, 70, Polozenie)
                ev.Graphics.DrawString(TabelaLO.Rows(NrRecDruk).Cells(2).Value, _
                                      CzcionkaWiersza, Brushes.Black, 90, Polozenie)
                ev.Graphics.DrawString(TabelaLO.Rows(NrRecDruk).Cells(3).Value, _
                                     CzcionkaWiersza, Brushes.Black, 103, Polozenie)
                ev.Graphics.DrawString(TabelaLO.Rows(NrRecDruk).Cells(4).Value, _
                                  CzcionkaWiersza, Brushes.Black, 116, Polozenie)
                ev.Graphics.DrawString(TabelaLO.Rows(NrRecDruk).Cells(5).Value, _
                                  CzcionkaWiersza, Brushes.Black, 129, Polozenie)
                ev.Graphics.DrawString(TabelaLO.Rows(NrRecDruk).Cells(6).Value, _
                                  CzcionkaWiersza, Brushes.Black, 142, Polozenie)
                ev.Graphics.DrawString(TabelaLO.Rows(NrRecDruk).Cells(7).Value, _
                                  CzcionkaWiersza, Brushes.Black, 155, Polozenie)
                ev.Graphics.DrawString(TabelaLO.Rows(NrRecDruk).Cells(8).Value, _
                                CzcionkaWiersza, Brushes.Black, 168, Polozenie)
                ev.Graphics.DrawString(TabelaLO.Rows(NrRecDruk).Cells(9).Value, _
                                 CzcionkaWiersza, Brushes.Black, 181, Polozenie)

                NrRecDruk += 1
                Polozenie = Polozenie + 4
                ' The row count is checked before the page position, so the page holding the last
                ' row always ends the job.
                If NrRecDruk >= Ilosc_rekordow_do_wydrukowania Then ev.HasMorePages = False : Exit Do
                If Polozenie > 270 Then
                    Exit Do
                End If
            Loop
            ' After page 1 the counter is above 1, so every later page takes the Else branch,
            ' which prints rows only.
            Strona_Wydruku = Strona_Wydruku + 1

        Else
            Polozenie = 10
            Do
                ev.Graphics.DrawString(TabelaLO.Rows(NrRecDruk).Cells(0).Value, _
                                        CzcionkaWiersza, Brushes.Black, 20, Polozenie)
                ev.Graphics.DrawString(TabelaLO.Rows(NrRecDruk).Cells(1).Value, _
                                       CzcionkaWiersza, Brushes.Black, 70, Polozenie)
                ev.Graphics.DrawString(TabelaLO.Rows(NrRecDruk).Cells(2).Value, _
                                      CzcionkaWiersza, Brushes.Black, 90, Polozenie)
                ev.Graphics.DrawString(TabelaLO.Rows(NrRecDruk).Cells(3).Value, _
                                     CzcionkaWiersza, Brushes.Black, 103, Polozenie)
                ev.Graphics.DrawString(TabelaLO.Rows(NrRecDruk).Cells(4).Value, _
                                  CzcionkaWiersza, Brushes.Black, 116, Polozenie)
                ev.Graphics.DrawString(TabelaLO.Rows(NrRecDruk).Cells(5).Value, _
                                  CzcionkaWiersza, Brushes.Black, 129, Polozenie)
                ev.Graphics.DrawString(TabelaLO.Rows(NrRecDruk).Cells(6).Value, _
                                  CzcionkaWiersza, Brushes.Black, 142, Polozenie)
                ev.Graphics.DrawString(TabelaLO.Rows(NrRecDruk).Cells(7).Value, _
                                  CzcionkaWiersza, Brushes.Black, 155, Polozenie)
                ev.Graphics.DrawString(TabelaLO.Rows(NrRecDruk).Cells(8).Value, _
                                CzcionkaWiersza, Brushes.Black, 168, Polozenie)
                ev.Graphics.DrawString(TabelaLO.Rows(NrRecDruk).Cells(9).Value, _
                                 CzcionkaWiersza, Brushes.Black, 181, Polozenie)

                NrRecDruk += 1
                Polozenie = Polozenie + 4
                If NrRecDruk >= Ilosc_rekordow_do_wydrukowania Then ev.HasMorePages = False : Exit Do
                If Polozenie > 270 Then
                    Exit Do
                End If
            Loop
        End If
        ' The row font is created anew on every page, so it is disposed at the end of each call.
        CzcionkaWiersza.Dispose()
    End Sub

    ''' <summary>
    ''' Asks for an .xls target path. OpenFile creates the chosen file, and the stream is closed at
    ''' once, so only the path is kept. The export runs only when a path was obtained.
    ''' </summary>
    Private Sub Klawisz_ExportXLS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Export.Click
        On Error Resume Next
        Scieszka_do_XLS = ""
        Dim Jesli_OK As Object
        Dim saveFileDialog1 As New SaveFileDialog()
        saveFileDialog1.Filter = "Excel (*.xls)|*.xls"
        saveFileDialog1.FilterIndex = 1
        saveFileDialog1.FileName = "Lista obecności"
        saveFileDialog1.RestoreDirectory = True
        If saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Jesli_OK = saveFileDialog1.OpenFile()
            If Not (Jesli_OK Is Nothing) Then
                Scieszka_do_XLS = saveFileDialog1.FileName
                Jesli_OK.Close()
            End If
        End If
        Jesli_OK = Nothing
        ' Repainting the form after the dialog closes redraws the area it covered before the
        ' longer export starts.
        Me.Refresh()
        If Len(Scieszka_do_XLS) > 0 Then
            Eksport_danych()
        End If
    End Sub
    ''' <summary>
    ''' Deletes the chosen file, copies the Wz.xls template from the current directory in its place,
    ''' and opens the copy as a database through the Jet OLEDB provider. It then creates sheet
    ''' Arkusz1$ with ten text columns and appends one record per TabelaLO row. Because On Error
    ''' Resume Next is in force, a failed step does not stop the steps after it.
    ''' </summary>
    Private Sub Eksport_danych()
        On Error Resume Next
        Kill(Scieszka_do_XLS)
        Sleep(300)
        FileCopy(My.Computer.FileSystem.CurrentDirectory & "\Wz.xls", Scieszka_do_XLS)
        Dim cnn As New ADODB.Connection
        ' "Excel 8.0" in Extended Properties makes Jet read and write the file in the .xls format.
        cnn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Scieszka_do_XLS & ";Extended Properties=Excel 8.0;")
        Dim recARKUSZ As New ADODB.Recordset
        ' The ten columns match the grid's cell order: name and absence up to 50 characters, and
        ' the eight events up to 20 characters each.
        Dim Sql_Komenda As String = "CREATE TABLE [Arkusz1$] (Nazwisko_Imię NVarChar(50) NULL,Nieobecność NVarChar(50) NULL,Zapis_1 NVarChar(20) NULL,Zapis_2 NVarChar(20) NULL,Zapis_3 NVarChar(20) NULL,Zapis_4 NVarChar(20) NULL,Zapis_5 NVarChar(20) NULL,Zapis_6 NVarChar(20) NULL,Zapis_7 NVarChar(20) NULL,Zapis_8 NVarChar(20) NULL)"
        cnn.Execute(Sql_Komenda)
        Sleep(300)
        recARKUSZ.Open("Select * from [Arkusz1$]", cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Nr_Lp As Integer = "0"
        ' Fields and cells are paired by index 0–9. With an empty grid the upper bound is -1, so
        ' the loop body does not run.
        For Nr_Lp = 0 To TabelaLO.RowCount - 1
            recARKUSZ.AddNew()
            recARKUSZ.Fields(0).Value = TabelaLO.Rows(Nr_Lp).Cells(0).Value
            recARKUSZ.Fields(1).Value = TabelaLO.Rows(Nr_Lp).Cells(1).Value
            recARKUSZ.Fields(2).Value = TabelaLO.Rows(Nr_Lp).Cells(2).Value
            recARKUSZ.Fields(3).Value = TabelaLO.Rows(Nr_Lp).Cells(3).Value
            recARKUSZ.Fields(4).Value = TabelaLO.Rows(Nr_Lp).Cells(4).Value
            recARKUSZ.Fields(5).Value = TabelaLO.Rows(Nr_Lp).Cells(5).Value
            recARKUSZ.Fields(6).Value = TabelaLO.Rows(Nr_Lp).Cells(6).Value
            recARKUSZ.Fields(7).Value = TabelaLO.Rows(Nr_Lp).Cells(7).Value
            recARKUSZ.Fields(8).Value = TabelaLO.Rows(Nr_Lp).Cells(8).Value
            recARKUSZ.Fields(9).Value = TabelaLO.Rows(Nr_Lp).Cells(9).Value
            ' Update writes the new record into the sheet before the next AddNew starts another
            ' one.
            recARKUSZ.Update()
        Next
        ' Shown once the loop ends. Any error skipped above is reported instead of success.
        If Err.Number <> 0 Then
            MsgBox("Błąd zapisu danych", MsgBoxStyle.Critical, "Zalvanix")
        Else
            MsgBox("Dane zostały zapisane", MsgBoxStyle.Information, "Zalvanix")
        End If
        ' The recordset is closed before its connection so that the workbook is released when the
        ' export ends.
        recARKUSZ.Close()
        cnn.Close()
        Me.Refresh()
    End Sub
End Class
End Namespace
