' Seeds a demo database and then writes simulated time-clock punches into it. Each public routine
' opens its own ADODB connection from string_bazy, works through a static, optimistic recordset
' and closes everything before returning. The seeding routines for dzial, zaloga and szablony
' write rows only into an empty table. The employee rows refer to department names from dzial and
' template names from szablony, so those values have to stay in step. The clock routine only
' updates Fil2010 rows that already carry template hours and adds none, so that table must be
' filled before it runs.
Namespace RCP
Partial Module Zmiana_dane_demo

    Public Sub Wypelnianie_tabeli_dzial()
        ' Any runtime error is skipped and execution continues with the next statement, so a
        ' failed Open or Update leaves the table partly seeded without any signal to the caller.
        On Error Resume Next

        Dim lokalizacja As String
        lokalizacja = 1

        Dim BazaDzialy As New ADODB.Connection
        BazaDzialy.Open(string_bazy)

        Dim RecordSetDzialy As New ADODB.Recordset
        Dim StringSql0 As String = "SELECT * FROM dzial ORDER BY Lp"
        With RecordSetDzialy
            .ActiveConnection = BazaDzialy
            ' A static cursor is needed for RecordCount to report the real row count, and
            ' optimistic locking is what allows AddNew and Update on this recordset.
            .Open(StringSql0, BazaDzialy, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            ' Rows are added only to an empty table, so calling this again on a seeded database
            ' changes nothing.
            If .RecordCount = 0 Then

                .AddNew()
                ' These five names are the values that zaloga.Dzial uses, so renaming one here
                ' breaks that link.
                .Fields("Nazwa").Value = "Kadry"
                .Update()

                .AddNew()
                .Fields("Nazwa").Value = "Księgowość"
                .Update()

                .AddNew()
                .Fields("Nazwa").Value = "Zaopatrzenie"
                .Update()

                .AddNew()
                .Fields("Nazwa").Value = "Produkcja"
                .Update()

                .AddNew()
                .Fields("Nazwa").Value = "Transport"
                .Update()

            End If

            .Close()
        End With
        BazaDzialy.Close()

    End Sub

    Public Sub Wypelnianie_tabeli_zaloga()
        On Error Resume Next

        Dim BazaZaloga As New ADODB.Connection
        BazaZaloga.Open(string_bazy)

        Dim RecordSetZaloga As New ADODB.Recordset
        Dim StringSql0 As String = "SELECT * FROM zaloga ORDER BY Lp"
        With RecordSetZaloga
            .ActiveConnection = BazaZaloga
            .Open(StringSql0, BazaZaloga, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            ' Same empty-table guard as for dzial, so existing staff rows are never duplicated.
            If .RecordCount = 0 Then

                ' Each AddNew/Update pair writes one employee. Szablon must match a Sz_Nazwa
                ' seeded in szablony and Dzial a name seeded in dzial.
                .AddNew()
                .Fields("Nazwisko").Value = "Zielińska"
                .Fields("Imie").Value = "Monika"
                .Fields("Dzial").Value = "Kadry"
                .Fields("Szablon").Value = "1 tydzień"
                .Fields("Czas").Value = "1"
                .Fields("Progr").Value = "Szab"
                .Fields("KD").Value = "tak"
                .Fields("RCP").Value = "tak"
                .Fields("Przepustki").Value = "nie"
                .Fields("KodExportu").Value = "AZC2345"
                .Fields("NumKarty").Value = "009C697D"
                .Update()

                .AddNew()
                .Fields("Nazwisko").Value = "Lis"
                .Fields("Imie").Value = "Agata"
                .Fields("Dzial").Value = "Księgowość"
                .Fields("Szablon").Value = "1 tydzień - ruchomy"
                .Fields("Czas").Value = "1"
                .Fields("Progr").Value = "Szab"
                .Fields("KD").Value = "tak"
                .Fields("RCP").Value = "tak"
                .Fields("Przepustki").Value = "nie"
                .Fields("KodExportu").Value = "AZC2346"
                .Fields("NumKarty").Value = "009C6116"
                .Update()

                .AddNew()
                .Fields("Nazwisko").Value = "Wróbel"
                .Fields("Imie").Value = "Ewa"
                .Fields("Dzial").Value = "Księgowość"
                .Fields("Szablon").Value = "1 tydzień + nadl"
                .Fields("Czas").Value = "1"
                .Fields("Progr").Value = "Szab"
                .Fields("KD").Value = "tak"
                .Fields("RCP").Value = "tak"
                .Fields("Przepustki").Value = "nie"
                .Fields("KodExportu").Value = "AZC2347"
                .Fields("NumKarty").Value = "009BF6E0"
                .Update()

                .AddNew()
                .Fields("Nazwisko").Value = "Mazur"
                .Fields("Imie").Value = "Joanna"
                .Fields("Dzial").Value = "Zaopatrzenie"
                ' This employee has an empty Szablon, so no template hours are linked to this
                ' person.
                .Fields("Szablon").Value = ""
                .Fields("Czas").Value = "1"
                .Fields("Progr").Value = "Szab"
                .Fields("KD").Value = "tak"
                .Fields("RCP").Value = "tak"
                .Fields("Przepustki").Value = "nie"
                .Fields("KodExportu").Value = "AZC2348"
                .Fields("NumKarty").Value = "009BFDC6"
                .Update()

                .AddNew()
                .Fields("Nazwisko").Value = "Kaczmarek"
                .Fields("Imie").Value = "Piotr"
                .Fields("Dzial").Value = "Produkcja"
                .Fields("Szablon").Value = "1 tydzień"
                .Fields("Czas").Value = "1"
                .Fields("Progr").Value = "Szab"
                .Fields("KD").Value = "tak"
                .Fields("RCP").Value = "tak"
                .Fields("Przepustki").Value = "nie"
                .Fields("KodExportu").Value = "AZC2349"
                .Fields("NumKarty").Value = "009C3248"
                .Update()

                .AddNew()
                .Fields("Nazwisko").Value = "Dąbrowska"
                .Fields("Imie").Value = "Teresa"
                .Fields("Dzial").Value = "Produkcja"
                .Fields("Szablon").Value = "2 tygodnie"
                .Fields("Czas").Value = "1"
                .Fields("Progr").Value = "Szab"
                .Fields("KD").Value = "tak"
                .Fields("RCP").Value = "tak"
                .Fields("Przepustki").Value = "nie"
                .Fields("KodExportu").Value = "AZC2350"
                .Fields("NumKarty").Value = "009C34AF"
                .Update()

                .AddNew()
                .Fields("Nazwisko").Value = "Wójcik"
                .Fields("Imie").Value = "Adam"
                .Fields("Dzial").Value = "Produkcja"
                .Fields("Szablon").Value = "3 tygodnie"
                .Fields("Czas").Value = "1"
                .Fields("Progr").Value = "Szab"
                .Fields("KD").Value = "tak"
                .Fields("RCP").Value = "tak"
                .Fields("Przepustki").Value = "nie"
                .Fields("KodExportu").Value = "AZC2351"
                .Fields("NumKarty").Value = "009BF0B1"
                .Update()

                .AddNew()
                .Fields("Nazwisko").Value = "Lewandowski"
                .Fields("Imie").Value = "Jan"
                .Fields("Dzial").Value = "Transport"
                .Fields("Szablon").Value = "równoważny"
                .Fields("Czas").Value = "1"
                .Fields("Progr").Value = ""
                .Fields("KD").Value = "tak"
                .Fields("RCP").Value = "tak"
                .Fields("Przepustki").Value = "nie"
                .Fields("KodExportu").Value = "AZC2352"
                .Fields("NumKarty").Value = "009C4CDD"
                .Update()

                .AddNew()
                ' This row has RCP 'nie', so the clock routine's query never selects it. It is
                ' also the only row left without a KodExportu.
                .Fields("Nazwisko").Value = "Przepustka"
                .Fields("Imie").Value = ""
                .Fields("Dzial").Value = ""
                .Fields("Szablon").Value = ""
                .Fields("Czas").Value = ""
                .Fields("Progr").Value = ""
                .Fields("KD").Value = "tak"
                .Fields("RCP").Value = "nie"
                .Fields("Przepustki").Value = "tak"
                .Fields("NumKarty").Value = "009BE85D"
                .Update()

            End If
            .Close()
        End With
        BazaZaloga.Close()

    End Sub

    ''' <summary>
    ''' Seeds the szablony table with the templates named in Wypelnianie_tabeli_zaloga, only when the
    ''' table is empty. Each template starts on the Sunday on or before 1 January (row "1" is nd).
    ''' </summary>
    Public Sub Wypelnianie_tabeli_szablony()
        On Error Resume Next

        Dim BazaSzablony As New ADODB.Connection
        BazaSzablony.Open(string_bazy)

        ' The year is parsed from an ISO-style string, so the result is 1 January of the current
        ' year at midnight.
        Dim Pierwszy As Date = CDate(Now.Year & "-01-01")
        ' DayOfWeek is 0 for Sunday, so subtracting it steps back to the Sunday. If 1 January is a
        ' Wednesday (3), Pierwszy moves three days back to 29 December of the previous year.
        Pierwszy = Pierwszy.AddDays(-Pierwszy.DayOfWeek)
        ' Adding 100 and taking two characters zero-pads the value: month 1 gives 101 and then
        ' "01". The year comes from Pierwszy, so it can be the previous year.
        Dim Pierwszy_dzien As String = Pierwszy.Year & "-" & Mid(Pierwszy.Month + 100, 2, 2) & "-" & Mid(Pierwszy.Day + 100, 2, 2)

        Dim RecordSetSzablony As New ADODB.Recordset
        Dim StringSql0 As String = "SELECT * FROM szablony ORDER BY Lp"
        With RecordSetSzablony
            .ActiveConnection = BazaSzablony
            .Open(StringSql0, BazaSzablony, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            ' Templates longer than one week are written as several calls with the same name and
            ' Ktory 1, 2 or 3, each giving different shift hours.
            If .RecordCount = 0 Then
                ' Arguments are name, week number, template code, start, end, nominal hours,
                ' tolerance, number of working days and first day. The tolerance is written both
                ' before the start and after the end.
                Dodaj_tydzien_szablonu(RecordSetSzablony, "1 tydzień", "1", "10", "7:00", "15:00", "8:00", "0:30", 5, Pierwszy_dzien)
                Dodaj_tydzien_szablonu(RecordSetSzablony, "1 tydzień - ruchomy", "1", "", "8:00", "16:00", "8:00", "", 5, Pierwszy_dzien)
                Dodaj_tydzien_szablonu(RecordSetSzablony, "1 tydzień + nadl", "1", "10", "7:00", "15:00", "8:00", "0:15", 5, Pierwszy_dzien)
                Dodaj_tydzien_szablonu(RecordSetSzablony, "2 tygodnie", "1", "20", "6:00", "14:00", "8:00", "0:30", 5, Pierwszy_dzien)
                Dodaj_tydzien_szablonu(RecordSetSzablony, "2 tygodnie", "2", "20", "14:00", "22:00", "8:00", "0:30", 5, Pierwszy_dzien)
                Dodaj_tydzien_szablonu(RecordSetSzablony, "3 tygodnie", "1", "30", "6:00", "14:00", "8:00", "0:30", 5, Pierwszy_dzien)
                Dodaj_tydzien_szablonu(RecordSetSzablony, "3 tygodnie", "2", "30", "14:00", "22:00", "8:00", "0:30", 5, Pierwszy_dzien)
                Dodaj_tydzien_szablonu(RecordSetSzablony, "3 tygodnie", "3", "30", "10:00", "18:00", "8:00", "0:30", 5, Pierwszy_dzien)
                ' This template has four working days of 10 hours each (7:00 to 17:00) and no
                ' tolerance.
                Dodaj_tydzien_szablonu(RecordSetSzablony, "równoważny", "1", "60", "7:00", "17:00", "10:00", "", 4, Pierwszy_dzien)
            End If
            .Close()
        End With
        BazaSzablony.Close()

    End Sub

    ' One week of a template, nd (Sz_Dz_tyg 1) to sb (7); the first Dni_pracy days from pn get the hours.
    Private Sub Dodaj_tydzien_szablonu(ByVal rs As ADODB.Recordset, ByVal Nazwa As String, ByVal Ktory As String, ByVal Kod As String, _
            ByVal Rozp As String, ByVal Zak As String, ByVal Nomin As String, ByVal Tolerancja As String, ByVal Dni_pracy As Integer, ByVal Pierwszy_dzien As String)
        Dim Dz As Integer
        ' Seven rows are always written, one per weekday. Rows outside the working range keep
        ' their hour fields unset.
        For Dz = 1 To 7
            rs.AddNew()
            rs.Fields("Sz_Nazwa").Value = Nazwa
            rs.Fields("Sz_Ktory").Value = Ktory
            rs.Fields("Sz_Dz_tyg").Value = CStr(Dz)
            ' With Dni_pracy 5, days 2 to 6 get hours. With 4, days 2 to 5 do. Day 1 and day 7 are
            ' always left without hours.
            If Dz >= 2 And Dz <= Dni_pracy + 1 Then
                rs.Fields("Sz_RozpT").Value = Tolerancja
                rs.Fields("Sz_Rozp").Value = Rozp
                rs.Fields("Sz_Zak").Value = Zak
                rs.Fields("Sz_ZakT").Value = Tolerancja
                rs.Fields("Sz_Nomin").Value = Nomin
            End If
            ' Every row of the week, days off included, gets the same first day, code, PracaCiagla
            ' "0" and Progr "Szab".
            rs.Fields("Sz_PierwszyDzienSzablonu").Value = Pierwszy_dzien
            rs.Fields("Sz_KodSzabl").Value = Kod
            rs.Fields("Sz_PracaCiagla").Value = "0"
            rs.Fields("Sz_Progr").Value = "Szab"
            rs.Update()
        Next
    End Sub

    ''' <summary>
    ''' Writes demo clock records into Fil2010 from 1 January up to yesterday for every employee with
    ''' RCP 'tak': on each working day of the template (hours set, Wolne empty) that holds no record
    ''' yet, Zdarz1 is the entry (HHMM10) and Zdarz2 the exit (HHMM20), both a few minutes off the
    ''' template's hours, varying with the day and the employee.
    ''' </summary>
    Public Sub Wpisywanie_zapisow_zegara_do_Fil2010()
        On Error Resume Next

        Dim cn_zegar As New ADODB.Connection
        cn_zegar.Open(string_bazy)
        ' Zero-padded yyyy-MM-dd text, so the plain string comparison with Data further down
        ' orders dates correctly.
        Dim Dzisiaj As String = Now.Year & "-" & Mid(Now.Month + 100, 2, 2) & "-" & Mid(Now.Day + 100, 2, 2)
        Dim Polecenie As ADODB.Command
        Dim Rs_fil2010 As ADODB.Recordset
        Dim Przesuniecie As Integer

        Dim Rs_zaloga As New ADODB.Recordset
        Rs_zaloga.ActiveConnection = cn_zegar
        ' Only employees with RCP 'tak' are processed, in Lp order.
        Rs_zaloga.Open("SELECT * FROM zaloga WHERE [RCP] = 'tak' ORDER BY Lp", cn_zegar, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        Do While Rs_zaloga.EOF = False
            Polecenie = New ADODB.Command
            Polecenie.ActiveConnection = cn_zegar
            ' Parameters are bound by position. Autonumer is compared as text against the
            ' employee's Lp, and Data is limited to the current year by the pattern "year-%".
            Polecenie.CommandText = "SELECT * FROM Fil2010 WHERE [Autonumer] = ? AND [Data] LIKE ? ORDER BY Lp"
            Polecenie.Parameters.Append(Polecenie.CreateParameter("Autonumer", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, CStr(Rs_zaloga.Fields("Lp").Value)))
            Polecenie.Parameters.Append(Polecenie.CreateParameter("Data", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, Now.Year & "-%"))
            ' The Lp times 7 seed makes each employee's sequence of minute offsets start at a
            ' different point.
            Przesuniecie = CInt(Rs_zaloga.Fields("Lp").Value) * 7
            Rs_fil2010 = New ADODB.Recordset
            With Rs_fil2010
                .Open(Polecenie, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                Do While .EOF = False
                    ' The loop stops at the first row, in Lp order, whose date is today or later.
                    ' Any rows after it are left untouched even if they are earlier dates.
                    If .Fields("Data").Value >= Dzisiaj Then Exit Do
                    ' The row is skipped when the day part is "xx". Each Null-or-empty test
                    ' prefixes "A", so a row qualifies only if Wolne and Zdarz1 are blank and both
                    ' template times are present. Rows that already have an entry are therefore
                    ' never overwritten.
                    If Mid(.Fields("Data").Value, 9, 2) <> "xx" And ("A" & .Fields("Wolne").Value) = "A" And ("A" & .Fields("Zdarz1").Value) = "A" _
                        And ("A" & .Fields("Sz_Rozp").Value) <> "A" And ("A" & .Fields("Sz_Zak").Value) <> "A" Then
                        ' The seed grows by 13 only on days actually written. For Lp 1 it goes 7
                        ' to 20, so the entry offset is 20 Mod 25 - 15 = 5 and the exit offset is
                        ' 20 Mod 45 = 20.
                        Przesuniecie = Przesuniecie + 13
                        ' Entry from 15 minutes before to 9 after the start, exit up to 44 minutes after the end.
                        .Fields("Zdarz1").Value = Godzina_zegara(.Fields("Sz_Rozp").Value, (Przesuniecie Mod 25) - 15) & "10"
                        ' Continuing the Lp 1 example with a 7:00 to 15:00 template, Zdarz1
                        ' becomes "070510" and Zdarz2 becomes "152020". The trailing "10" and "20"
                        ' mark entry and exit.
                        .Fields("Zdarz2").Value = Godzina_zegara(.Fields("Sz_Zak").Value, Przesuniecie Mod 45) & "20"
                        .Update()
                    End If
                    .MoveNext()
                Loop
                .Close()
            End With
            Rs_zaloga.MoveNext()
        Loop
        Rs_zaloga.Close()
        cn_zegar.Close()

    End Sub

    ' Template time (e.g. 7:00) moved by Minuty, as HHMM.
    Private Function Godzina_zegara(ByVal Czas As String, ByVal Minuty As Integer) As String
        ' Adding 1440 before Mod keeps the result in 0 to 1439 when Minuty is negative. A sum of
        ' -10 becomes 1430 instead of a negative value.
        Dim m As Integer = (Na_minuty("A" & Czas) + Minuty + 1440) Mod 1440
        ' Hours and minutes are each zero-padded with the +100 trick. 1430 gives 23 and 50, so
        ' "2350". 425 gives "0705".
        Godzina_zegara = Mid(CStr(m \ 60 + 100), 2, 2) & Mid(CStr(m Mod 60 + 100), 2, 2)
    End Function

End Module
End Namespace
