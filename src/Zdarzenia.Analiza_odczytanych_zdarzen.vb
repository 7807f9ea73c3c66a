' Replays the card-reader events saved in tmp.txt under FolderPlikow against the Access database.
' The file is read twice: the first pass only counts records for the progress display, and the
' second parses each fixed-width record and applies it. Each parsed record goes to up to three
' independent handlers, each active only when its own elarminit.txt marker file exists. One
' handler logs raw events into raport, one closes open entries in przepustki, and one records
' time-attendance actions into the Zdarz1–Zdarz8 slots of a Fil2010 day row. All handlers share
' one ADODB connection that is opened after counting and closed once the file ends, and they read
' card settings from zaloga and reader settings from gate.
Namespace RCP
Partial Public Class Zdarzenia
    Inherits Form

    ''' <summary>
    ''' Takes no arguments and returns nothing. It reads tmp.txt, string_bazy, Dzis and Hex_Dec,
    ''' writes only to database tables, and reports progress through Ramka_analiza, Ile_do_analizy,
    ''' Rekord_analizowany and Tasma.
    ''' </summary>
    Private Sub Analiza_odczytanych_zdarzen()
        ' Every runtime error is swallowed and execution resumes at the next statement, so a
        ' failed open, query or field read leaves variables at their earlier values and the loop
        ' carries on. The counting loop depends on this to stop: Input past the end of the file
        ' fails, leaving a empty, and the length test then exits.
        On Error Resume Next

        'Odczyt ilosci rekordow - do celow informacyjnych
        Dim i As Integer
        ' Counts the valid records so the progress bar maximum can be set before any database work
        ' starts.
        Dim ile As Integer = 0

        ' The counting pass uses file number 5 and closes it before the analysis pass reopens the
        ' same file as number 6.
        FileOpen(5, FolderPlikow & "\tmp.txt", OpenMode.Input)
        Dim a As String
        Do
            a = ""
            ' Input reads one comma- or line-delimited field, so a record is expected to be one
            ' field without commas.
            Input(5, a)
            ' A field of 10 characters or fewer, including a blank one, ends the count. The
            ' analysis loop uses the same test, so any records after such a field are neither
            ' counted nor processed, and the progress maximum matches the number of records
            ' actually handled.
            If Len(a) > 10 Then
                ile += 1
            Else
                Exit Do
            End If
        Loop

        Dim E1, E2, E3, E4 As String
        Dim Data, Godzina, Gate, TimZone, Linia, GS, Zdarzenie As String
        Dim Ile_w_bazie As ADODB.Recordset
        Dim Warunek_od_dzis, Polecenie_SQLdzis As String

        Dim Przepustka As String 'Czy istnieje zabezpieczenie przepustkwowe
        Dim Ile_przepustek As ADODB.Recordset
        Dim Gate_warunek, Warunek_od_dzis_Max As String
        Dim Potwierdzenie_otwarcia As String
        Dim Gate_baza As ADODB.Recordset

        Dim RCP As String
        Dim Warunek_RCP As String
        Dim Ktora_karta As ADODB.Recordset

        Dim Kom_str_SELECT, Kom_str_INSERT As String
        Dim Przepustki_Wyjscie, Przejscie As Boolean

        Dim rst As ADODB.Recordset
        Dim rstGate As ADODB.Recordset
        Dim warunek As String
        Dim polecenie_SQL As String
        Dim ZapiszDoBazy As Boolean


        ' The file is closed here, before the empty-file exit, so that early return leaves nothing
        ' open.
        FileClose(5)

        'Informacja o liczbie rekordow ktore pozostaly w pliku i nalezy przeanalizowac
        If ile = 0 Then Exit Sub
        ' An empty count has already returned before the database is touched. Otherwise the frame
        ' shows the total, the bar runs from 0 to ile, and Refresh repaints the form before the
        ' long loop starts.
        Ramka_analiza.Visible = True
        Ile_do_analizy.Text = ile
        Rekord_analizowany.Text = ""
        Me.Refresh()
        Tasma.Minimum = 0
        Tasma.Maximum = ile
        Tasma.Value = 0


        'Polaczenie z baza danych Access
        Dim connection As New ADODB.Connection
        ' This single connection serves every recordset below and stays open for the whole second
        ' pass.
        connection.Open(string_bazy)

        FileOpen(6, FolderPlikow & "\tmp.txt", OpenMode.Input)
        i = 0

        Do
            ' The label shows the index before it is incremented, so the first record displays 0.
            ' Refresh is needed because the loop never yields to the message loop, so the label
            ' would not repaint otherwise.
            Rekord_analizowany.Text = i
            i += 1
            Rekord_analizowany.Refresh()
            a = ""
            Input(6, a)
            If Len(a) > 10 Then

                ' All fields are cleared for each record. A record that does not start with EC
                ' therefore leaves them empty, E1 then matches no type test below, and no handler
                ' writes anything, although the raport table is still opened and closed.
                E1 = ""
                E2 = ""
                E3 = ""
                TimZone = ""
                Data = ""
                Godzina = ""
                Gate = ""
                Linia = ""
                GS = ""
                Zdarzenie = ""
                ' Fixed-width layout by 1-based position: 3-4 type E1, 5-6 E2, 7-8 E3, 9-10 Gate,
                ' 11-12 Linia, 13-26 card GS (14 characters), 27-32 date as yymmdd, 33-36 time
                ' HHMM and 39-40 event code. Positions 37-38 are skipped.
                If Mid(a, 1, 2) = "EC" Then
                    E1 = Mid(a, 3, 2)
                    E2 = Mid(a, 5, 2)
                    E3 = Mid(a, 7, 2)
                    Gate = Mid(a, 9, 2)
                    Linia = Mid(a, 11, 2)
                    ' TimZone is position 12, which is also the second character of Linia, so
                    ' Linia 02 gives TimZone 2.
                    TimZone = Mid(a, 12, 1)
                    GS = Mid(a, 13, 14)
                    ' The six date digits get a 20 prefix, making Data an eight-character yyyymmdd
                    ' string that the Fil2010 lookup later splits apart.
                    Data = "20" & Mid(a, 27, 6)
                    Godzina = Mid(a, 33, 4)
                    Zdarzenie = Mid(a, 39, 2)
                End If

                'Elarmit - wolnostojacy czytnik Rcp
                '---------------------------------------------------------------------------------
                If My.Computer.FileSystem.FileExists(FolderPlikow & "\DS3300\elarminit.txt") Then


                    ' Raw event log, active only when the DS3300 marker file exists. The raport
                    ' table is opened by name for every record, but a row is appended only for
                    ' types E1 to E4.
                    Ile_w_bazie = New ADODB.Recordset
                    Ile_w_bazie.ActiveConnection = connection

                    Ile_w_bazie.Open("raport", connection, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
                    If (E1 = "E1") Or (E1 = "E2") Or (E1 = "E3") Or (E1 = "E4") Then
                        Ile_w_bazie.AddNew()
                        Ile_w_bazie.Fields("NrKarty").Value = GS
                        Ile_w_bazie.Fields("Data").Value = Data
                        Ile_w_bazie.Fields("Godzina").Value = Godzina
                        ' Columns are filled exactly as written here: the table's Linia column
                        ' receives Gate, and its GS column receives Linia.
                        Ile_w_bazie.Fields("Linia").Value = Gate
                        Ile_w_bazie.Fields("GS").Value = Linia
                        Ile_w_bazie.Fields("Zdarz").Value = Zdarzenie
                        Ile_w_bazie.Fields("Typ").Value = E1
                        Ile_w_bazie.Fields("Uwagi").Value = "0"
                        Ile_w_bazie.Update()
                    End If
                    Ile_w_bazie.Close()

                End If


                'Elarmit - przepustki
                '---------------------------------------------------------------------------------
                If My.Computer.FileSystem.FileExists(FolderPlikow & "\Przepustki\elarminit.txt") Then

                    ' Pass handling, active only with the Przepustki marker file, considers only
                    ' type E4 records with event code A0. The card is looked up in zaloga by its
                    ' full 14-character GS or by its first 8 characters, with apostrophes doubled
                    ' so the values stay inside the SQL literals. LIKE without wildcards acts as
                    ' an exact match unless the card text itself contains % or _.
                    If (E1 = "E4") And (Zdarzenie = "A0") Then
                        Przepustka = "nie"
                        Gate_warunek = "SELECT * FROM zaloga WHERE [NumKarty] LIKE '" & Replace(GS, "'", "''") & "' OR [NumKarty] LIKE '" & Replace(Mid(GS, 1, 8), "'", "''") & "'"
                        Ktora_karta = New ADODB.Recordset
                        Ktora_karta.ActiveConnection = connection
                        Ktora_karta.Open(Gate_warunek, connection, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
                        ' Only the first matching zaloga row is read. With no match, or a Null
                        ' Przepustki field (whose failing string assignment is skipped),
                        ' Przepustka stays nie and the event has no further effect.
                        If Ktora_karta.EOF = False Then
                            Przepustka = Ktora_karta.Fields("Przepustki").Value
                        End If
                        Ktora_karta.Close()
                        If Przepustka = "tak" Then 'zapis do listu przepustek

                            Potwierdzenie_otwarcia = "nie"
                            ' The reader code is passed through Hex_Dec before it is matched
                            ' against the gate table's Num column.
                            Gate_warunek = "SELECT * FROM gate WHERE [Num] LIKE '" & Hex_Dec(Gate) & "'"
                            Gate_baza = New ADODB.Recordset
                            Gate_baza.ActiveConnection = connection
                            Gate_baza.Open(Gate_warunek, connection, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
                            If Gate_baza.EOF = False Then
                                ' The L0–L3 column picked by TimZone must start with &5 for the
                                ' opening to count. The A prefix makes an empty column yield just
                                ' A, which never equals A&5. Example: TimZone 2 with L2 = &5
                                ' followed by anything gives A&5 and confirms the opening.
                                If (TimZone = "0") And (Mid("A" & Gate_baza.Fields("L0").Value, 1, 3) = "A&5") Then Potwierdzenie_otwarcia = "tak"
                                If (TimZone = "1") And (Mid("A" & Gate_baza.Fields("L1").Value, 1, 3) = "A&5") Then Potwierdzenie_otwarcia = "tak"
                                If (TimZone = "2") And (Mid("A" & Gate_baza.Fields("L2").Value, 1, 3) = "A&5") Then Potwierdzenie_otwarcia = "tak"
                                If (TimZone = "3") And (Mid("A" & Gate_baza.Fields("L3").Value, 1, 3) = "A&5") Then Potwierdzenie_otwarcia = "tak"
                            End If
                            Gate_baza.Close()
                            ' An unconfirmed opening, or a gate missing from the table, leaves
                            ' przepustki untouched.
                            If Potwierdzenie_otwarcia = "tak" Then
                                'W programie przepustki gosc moze sie zarejstrowac tylko 1 raz z dana karta
                                'Ustawienie pola Nowy na X
                                Dim Warunek99 As String
                                Dim Wydatki As ADODB.Recordset

                                ' Every still-open entry for this card, meaning Nowy = 1, is
                                ' processed in Lp order. Each gets the exit date and time taken
                                ' from Dzis, and Nowy becomes X. That entry then no longer matches
                                ' this query, so a later A0 read cannot stamp it again.
                                Warunek99 = "SELECT * FROM przepustki WHERE [Karta] like '" & Replace(GS, "'", "''") & "' and [Nowy] = '1' ORDER BY Lp"
                                Wydatki = New ADODB.Recordset
                                Wydatki.ActiveConnection = connection
                                Wydatki.Open(Warunek99, connection, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
                                Do While Wydatki.EOF = False
                                    ' Mid(100 + n, 2, 2) zero-pads to two digits: month 3 gives
                                    ' 103 and then 03, minute 45 gives 145 and then 45. The result
                                    ' is yyyy-mm-dd for the date and hh:mm for the time.
                                    Wydatki.Fields("Wyjdata").Value = Dzis.Year & "-" & Mid(100 + Dzis.Month, 2, 2) & "-" & Mid(100 + Dzis.Day, 2, 2)
                                    Wydatki.Fields("Wyjgodz").Value = Mid(100 + Dzis.Hour, 2, 2) & ":" & Mid(100 + Dzis.Minute, 2, 2)
                                    Wydatki.Fields("Nowy").Value = "X"
                                    Wydatki.Update()
                                    Wydatki.MoveNext()
                                Loop
                                Wydatki.Close()

                            End If
                        End If


                    End If
                End If

                'Elarmit - RCP
                '---------------------------------------------------------------------------------
                If My.Computer.FileSystem.FileExists(FolderPlikow & "\RCP\elarminit.txt") Then
                    ' Time-attendance handling, active only with the RCP marker file, accepts
                    ' types E3 and E4 with event codes 00, 01, 20, 21 or A0.
                    If (E1 = "E3") Or (E1 = "E4") Then
                        If (Zdarzenie = "00") Or (Zdarzenie = "01") Or (Zdarzenie = "20") Or (Zdarzenie = "21") Or (Zdarzenie = "A0") Then


                            'Rozpoznanie akcji czytnika
                            Dim Akcja, Akcja_xx As String
                            Akcja_xx = ""
                            ' Akcja defaults to 00 and keeps that value whenever the mapped code
                            ' is none of 01, 00, 21 or 20. This happens, for example, with an E3
                            ' record carrying code A0, or an E4 record whose Linia falls outside
                            ' 00–03.
                            Akcja = "00"

                            Dim Akceptacja_przejscia As Integer
                            Dim Re As ADODB.Recordset
                            Dim Re_Warunek As String
                            Dim Re_Przepustka As String
                            Dim Re_wolny As String

                            Dim Autonumer_r As ADODB.Recordset
                            Dim Autonumer_w As String
                            Dim Polecenie_SQLr, B_csv, czas As String

                            Re_Przepustka = "nie"
                            Re_wolny = "nie"
                            'Pobranie wartosci Autonumeru dla karty ktora przesunela dany czytnik

                            Autonumer = "99999"
                            ' Autonumer starts at 99999 and becomes the Lp of the first zaloga row
                            ' whose NumKarty or PopKarta matches either the full GS or its first 8
                            ' characters. With no match, Re_wolny stays nie and nothing is
                            ' recorded.
                            Re_Warunek = "SELECT * FROM zaloga WHERE [NumKarty] LIKE '" & Replace(GS, "'", "''") & "' OR [PopKarta] LIKE '" & Replace(GS, "'", "''") & "' OR [NumKarty] LIKE '" & Replace(Mid(GS, 1, 8), "'", "''") & "' OR [PopKarta] LIKE '" & Replace(Mid(GS, 1, 8), "'", "''") & "' "
                            Re = New ADODB.Recordset
                            Re.ActiveConnection = connection
                            ' A static cursor is used here because RecordCount is needed. A
                            ' forward-only cursor, as used for the other lookups, reports -1.
                            Re.Open(Re_Warunek, connection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                            If Re.RecordCount > 0 Then
                                Autonumer = Re.Fields("Lp").Value
                                ' A Null RCP field fails the string assignment, which is skipped,
                                ' so Re_wolny stays nie.
                                Re_wolny = Re.Fields("RCP").Value 'Czy moze sledzic rozne zdarzenia
                            End If
                            Re.Close()
                            Re = Nothing

                            ' Only employees whose RCP field is exactly tak have their events
                            ' recorded.
                            If Re_wolny = "tak" Then
                                'Nieistotne sa zdarzenia typu odczyt 
                                If (E1 = "E3") Or (E1 = "E4") Then

                                    Dim Gate_w As String
                                    ' The gate row for this reader supplies the Ln0–Ln3 columns
                                    ' that E4 records need to be interpreted.
                                    Gate_w = "SELECT * FROM gate WHERE [Num] LIKE '" & Hex_Dec(Gate) & "' "
                                    Dim Gate_b As ADODB.Recordset
                                    Gate_b = New ADODB.Recordset
                                    Gate_b.ActiveConnection = connection
                                    Gate_b.Open(Gate_w, connection, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
                                    ' E3 records carry their action directly in the event code. E4
                                    ' records take it from the Ln column chosen by Linia: a value
                                    ' starting &1, &2, &3 or &4 maps to 01, 00, 21 or 20, and
                                    ' anything else maps to XX. A Linia outside 00–03 leaves
                                    ' Akcja_xx empty, which is not XX, so that record still goes
                                    ' on to be stored.
                                    If E1 = "E3" Then
                                        Akcja_xx = Zdarzenie
                                    Else
                                        If E1 = "E4" Then
                                            If Linia = "00" Then
                                                If Mid("A" & Gate_b.Fields("Ln0").Value, 1, 3) = "A&1" Then
                                                    Akcja_xx = "01"
                                                ElseIf Mid("A" & Gate_b.Fields("Ln0").Value, 1, 3) = "A&2" Then
                                                    Akcja_xx = "00"
                                                ElseIf Mid("A" & Gate_b.Fields("Ln0").Value, 1, 3) = "A&3" Then
                                                    Akcja_xx = "21"
                                                ElseIf Mid("A" & Gate_b.Fields("Ln0").Value, 1, 3) = "A&4" Then
                                                    Akcja_xx = "20"
                                                Else
                                                    Akcja_xx = "XX"
                                                End If
                                            End If
                                            If Linia = "01" Then
                                                If Mid("A" & Gate_b.Fields("Ln1").Value, 1, 3) = "A&1" Then
                                                    Akcja_xx = "01"
                                                ElseIf Mid("A" & Gate_b.Fields("Ln1").Value, 1, 3) = "A&2" Then
                                                    Akcja_xx = "00"
                                                ElseIf Mid("A" & Gate_b.Fields("Ln1").Value, 1, 3) = "A&3" Then
                                                    Akcja_xx = "21"
                                                ElseIf Mid("A" & Gate_b.Fields("Ln1").Value, 1, 3) = "A&4" Then
                                                    Akcja_xx = "20"
                                                Else
                                                    Akcja_xx = "XX"
                                                End If
                                            End If
                                            If Linia = "02" Then
                                                If Mid("A" & Gate_b.Fields("Ln2").Value, 1, 3) = "A&1" Then
                                                    Akcja_xx = "01"
                                                ElseIf Mid("A" & Gate_b.Fields("Ln2").Value, 1, 3) = "A&2" Then
                                                    Akcja_xx = "00"
                                                ElseIf Mid("A" & Gate_b.Fields("Ln2").Value, 1, 3) = "A&3" Then
                                                    Akcja_xx = "21"
                                                ElseIf Mid("A" & Gate_b.Fields("Ln2").Value, 1, 3) = "A&4" Then
                                                    Akcja_xx = "20"
                                                Else
                                                    Akcja_xx = "XX"
                                                End If
                                            End If
                                            If Linia = "03" Then
                                                If Mid("A" & Gate_b.Fields("Ln3").Value, 1, 3) = "A&1" Then
                                                    Akcja_xx = "01"
                                                ElseIf Mid("A" & Gate_b.Fields("Ln3").Value, 1, 3) = "A&2" Then
                                                    Akcja_xx = "00"
                                                ElseIf Mid("A" & Gate_b.Fields("Ln3").Value, 1, 3) = "A&3" Then
                                                    Akcja_xx = "21"
                                                ElseIf Mid("A" & Gate_b.Fields("Ln3").Value, 1, 3) = "A&4" Then
                                                    Akcja_xx = "20"
                                                Else
                                                    Akcja_xx = "XX"
                                                End If
                                            End If
                                        End If
                                    End If

                                    Gate_b.Close()
                                    Gate_b = Nothing

                                    ' XX means the reader line has no configured action, so the
                                    ' record is dropped without touching Fil2010.
                                    If Akcja_xx = "XX" Then

                                    Else

                                        ' Finds this employee's row for the event day, splitting
                                        ' the yyyymmdd Data string into yyyy-mm-dd to match the
                                        ' stored format. No row is ever inserted here, so an event
                                        ' is recorded only when a day row already exists.
                                        Warunek_RCP = "SELECT * FROM Fil2010 WHERE [Autonumer] LIKE '" & Autonumer & "' AND [Data] LIKE '" & Replace(Mid(Data, 1, 4), "'", "''") & "-" & Replace(Mid(Data, 5, 2), "'", "''") & "-" & Replace(Mid(Data, 7, 2), "'", "''") & "' "
                                        Ktora_karta = New ADODB.Recordset
                                        Ktora_karta.ActiveConnection = connection
                                        Ktora_karta.Index = "Fil2010AutonumerData"
                                        ' A keyset cursor with optimistic locking lets the slot
                                        ' fields be changed and saved in place through Update.
                                        Ktora_karta.Open(Warunek_RCP, connection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

                                        If (Ktora_karta.EOF = False) Then

                                            ' Builds a six-character action: the HHMM time
                                            ' followed by a direction code, where 01 becomes 10,
                                            ' 00 becomes 20, 21 becomes 11 and 20 becomes 21.
                                            ' Example: Godzina 0745 with mapped code 01 gives
                                            ' 074510.
                                            If (Akcja_xx = "01") Then

                                                Akcja = Godzina & "10"

                                            Else
                                                If (Akcja_xx = "00") Then

                                                    Akcja = Godzina & "20"

                                                Else
                                                    If (Akcja_xx = "21") Then

                                                        Akcja = Godzina & "11"

                                                    Else
                                                        If Akcja_xx = "20" Then

                                                            Akcja = Godzina & "21"

                                                        End If

                                                    End If

                                                End If

                                            End If

                                            ' An action already present in any of the eight slots
                                            ' is ignored, so processing the same record twice does
                                            ' not add it again. The A prefix makes an empty slot
                                            ' compare as a bare A.
                                            If "A" & Ktora_karta.Fields("Zdarz1").Value = "A" & Akcja Or "A" & Ktora_karta.Fields("Zdarz2").Value = "A" & Akcja Or "A" & Ktora_karta.Fields("Zdarz3").Value = "A" & Akcja Or "A" & Ktora_karta.Fields("Zdarz4").Value = "A" & Akcja Or "A" & Ktora_karta.Fields("Zdarz5").Value = "A" & Akcja Or "A" & Ktora_karta.Fields("Zdarz6").Value = "A" & Akcja Or "A" & Ktora_karta.Fields("Zdarz7").Value = "A" & Akcja Or "A" & Ktora_karta.Fields("Zdarz8").Value = "A" & Akcja Then

                                            Else
                                                ' Slots 1 to 7 are tried in order. At each slot, the
                                                ' action is written if the slot is empty, if its
                                                ' HHMM equals the slot's HHMM, or if it is exactly
                                                ' one greater; otherwise the next slot is tried.
                                                ' Example: slot 1 holds 074510 and the new action is
                                                ' 074620. Since 0746 equals 745 + 1, slot 1 is
                                                ' overwritten with 074620.
                                                If "A" & Ktora_karta.Fields("Zdarz1").Value = "A" Then

                                                    Ktora_karta.Fields("Zdarz1").Value = Akcja
                                                    Ktora_karta.Update()

                                                Else
                                                    If Mid(Akcja, 1, 4) = Mid(Ktora_karta.Fields("Zdarz1").Value, 1, 4) Then

                                                        Ktora_karta.Fields("Zdarz1").Value = Akcja
                                                        Ktora_karta.Update()

                                                    Else
                                                        ' Mid returns text, so adding 1 turns the slot's
                                                        ' HHMM into a number and makes the comparison
                                                        ' numeric. For example, 0745 + 1 is 746, which
                                                        ' equals the text 0746.
                                                        If Mid(Akcja, 1, 4) = Mid(Ktora_karta.Fields("Zdarz1").Value, 1, 4) + 1 Then

                                                            Ktora_karta.Fields("Zdarz1").Value = Akcja
                                                            Ktora_karta.Update()

                                                        Else
                                                            If "A" & Ktora_karta.Fields("Zdarz2").Value = "A" Then

                                                                Ktora_karta.Fields("Zdarz2").Value = Akcja
                                                                Ktora_karta.Update()

                                                            Else
                                                                If Mid(Akcja, 1, 4) = Mid(Ktora_karta.Fields("Zdarz2").Value, 1, 4) Then

                                                                    Ktora_karta.Fields("Zdarz2").Value = Akcja
                                                                    Ktora_karta.Update()

                                                                Else
                                                                    If Mid(Akcja, 1, 4) = Mid(Ktora_karta.Fields("Zdarz2").Value, 1, 4) + 1 Then

                                                                        Ktora_karta.Fields("Zdarz2").Value = Akcja
                                                                        Ktora_karta.Update()

                                                                    Else
                                                                        If "A" & Ktora_karta.Fields("Zdarz3").Value = "A" Then

                                                                            Ktora_karta.Fields("Zdarz3").Value = Akcja
                                                                            Ktora_karta.Update()

                                                                        Else
                                                                            If Mid(Akcja, 1, 4) = Mid(Ktora_karta.Fields("Zdarz3").Value, 1, 4) Then

                                                                                Ktora_karta.Fields("Zdarz3").Value = Akcja
                                                                                Ktora_karta.Update()

                                                                            Else
                                                                                If Mid(Akcja, 1, 4) = Mid(Ktora_karta.Fields("Zdarz3").Value, 1, 4) + 1 Then

                                                                                    Ktora_karta.Fields("Zdarz3").Value = Akcja
                                                                                    Ktora_karta.Update()

                                                                                Else
                                                                                    If "A" & Ktora_karta.Fields("Zdarz4").Value = "A" Then

                                                                                        Ktora_karta.Fields("Zdarz4").Value = Akcja
                                                                                        Ktora_karta.Update()

                                                                                    Else
                                                                                        If Mid(Akcja, 1, 4) = Mid(Ktora_karta.Fields("Zdarz4").Value, 1, 4) Then

                                                                                            Ktora_karta.Fields("Zdarz4").Value = Akcja
                                                                                            Ktora_karta.Update()

                                                                                        Else
                                                                                            If Mid(Akcja, 1, 4) = Mid(Ktora_karta.Fields("Zdarz4").Value, 1, 4) + 1 Then

                                                                                                Ktora_karta.Fields("Zdarz4").Value = Akcja
                                                                                                Ktora_karta.Update()

                                                                                            Else
                                                                                                If "A" & Ktora_karta.Fields("Zdarz5").Value = "A" Then

                                                                                                    Ktora_karta.Fields("Zdarz5").Value = Akcja
                                                                                                    Ktora_karta.Update()

                                                                                                Else
                                                                                                    If Mid(Akcja, 1, 4) = Mid(Ktora_karta.Fields("Zdarz5").Value, 1, 4) Then

                                                                                                        Ktora_karta.Fields("Zdarz5").Value = Akcja
                                                                                                        Ktora_karta.Update()

                                                                                                    Else
                                                                                                        If Mid(Akcja, 1, 4) = Mid(Ktora_karta.Fields("Zdarz5").Value, 1, 4) + 1 Then

                                                                                                            Ktora_karta.Fields("Zdarz5").Value = Akcja
                                                                                                            Ktora_karta.Update()

                                                                                                        Else
                                                                                                            If "A" & Ktora_karta.Fields("Zdarz6").Value = "A" Then

                                                                                                                Ktora_karta.Fields("Zdarz6").Value = Akcja
                                                                                                                Ktora_karta.Update()

                                                                                                            Else
                                                                                                                If Mid(Akcja, 1, 4) = Mid(Ktora_karta.Fields("Zdarz6").Value, 1, 4) Then

                                                                                                                    Ktora_karta.Fields("Zdarz6").Value = Akcja
                                                                                                                    Ktora_karta.Update()

                                                                                                                Else
                                                                                                                    If Mid(Akcja, 1, 4) = Mid(Ktora_karta.Fields("Zdarz6").Value, 1, 4) + 1 Then

                                                                                                                        Ktora_karta.Fields("Zdarz6").Value = Akcja
                                                                                                                        Ktora_karta.Update()

                                                                                                                    Else
                                                                                                                        If "A" & Ktora_karta.Fields("Zdarz7").Value = "A" Then

                                                                                                                            Ktora_karta.Fields("Zdarz7").Value = Akcja
                                                                                                                            Ktora_karta.Update()

                                                                                                                        Else
                                                                                                                            If Mid(Akcja, 1, 4) = Mid(Ktora_karta.Fields("Zdarz7").Value, 1, 4) Then

                                                                                                                                Ktora_karta.Fields("Zdarz7").Value = Akcja
                                                                                                                                Ktora_karta.Update()

                                                                                                                            Else
                                                                                                                                If Mid(Akcja, 1, 4) = Mid(Ktora_karta.Fields("Zdarz7").Value, 1, 4) + 1 Then

                                                                                                                                    Ktora_karta.Fields("Zdarz7").Value = Akcja
                                                                                                                                    Ktora_karta.Update()

                                                                                                                                Else
                                                                                                                                    ' When none of slots 1–7 was empty or within that
                                                                                                                                    ' one-step time window, slot 8 is overwritten
                                                                                                                                    ' unconditionally, so it ends up holding the most
                                                                                                                                    ' recent such action.
                                                                                                                                    Ktora_karta.Fields("Zdarz8").Value = Akcja
                                                                                                                                    Ktora_karta.Update()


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

                                        End If

                                        ' The day recordset is closed per record; the shared
                                        ' connection stays open for the next record.
                                        Ktora_karta.Close()
                                        Ktora_karta = Nothing

                                    End If

                                End If
                            End If


                        End If


                    End If

                End If

                ' The bar advances once per processed record, whether or not any handler wrote
                ' something, so it ends at ile.
                Tasma.Value = Tasma.Value + 1
            Else
                ' The same length test as the counting pass ends the analysis, which keeps both
                ' passes in step.
                Exit Do
            End If
        Loop

        ' Cleanup runs only after the loop: the connection and file 6 are closed, the bar is reset
        ' and the frame is hidden.
        connection.Close()
        FileClose(6)

        Tasma.Value = 0
        Ramka_analiza.Visible = False
   
    End Sub

End Class
End Namespace
