' Fills each employee's day rows in Fil2010 with shift data from the work template named for that
' employee, and marks fixed dates of the current year as free. The template routine walks zaloga
' in Lp order and finds the template in szablony. It works out how far into the template's
' repeating cycle the fill date lies, then copies one template row per day onto the Fil2010 rows
' whose Autonumer equals the employee's Lp. The holiday routine sets Wolne to S, which the
' template routine reads, so running it first lets those days count as free.
Namespace RCP
Partial Module Zmiana_dane_demo

    ''' <summary>
    ''' One loop built from labels: wstawianie_danych handles one employee, every early exit jumps
    ''' to Nastepna_os, and that label advances Rs_zaloga until nr_rek passes the row count read at
    ''' the start. Dates are kept as yyyy-mm-dd strings, so plain string comparison orders them.
    ''' </summary>
    Public Sub Wpisywanie_szablonow_do_Fil2010()

        ' Failing steps are skipped rather than stopping the run; the sentinel checks below rely
        ' on this when a field read on an empty recordset fails.
        On Error Resume Next

        Dim Data, Data1 As Date

        Dim cn_plany As New ADODB.Connection()

        Dim Rs_pomoc As ADODB.Recordset
        Dim Rs_fil2010 As ADODB.Recordset
        Dim Rs_szablony As ADODB.Recordset
        Dim Rs_zaloga As ADODB.Recordset

        Dim Data_ostatniego_dnia_w_miesiacu As String
        Dim Data_filtr As String
        Dim Bez_wprowadzania_szabl As String
        Dim ile_swiat As Long
        Dim dzien_poczatkowy As Long
        Dim sql_zal As String
        Dim ile_rek_zalogi As Long
        Dim nr_rek As Long


        ' Employees are visited in Lp order, one pass for each row of zaloga, so gaps in Lp do
        ' not hide anyone.
        nr_rek = 1
        cn_plany.Open(Zmienne_publiczne.string_bazy)
        sql_zal = "SELECT * FROM zaloga ORDER BY Lp"
        Rs_zaloga = New ADODB.Recordset
        With Rs_zaloga
            .ActiveConnection = cn_plany
            ' Cursor type 3 is static and lock type 3 is optimistic, so RecordCount is known up
            ' front and bounds the outer loop.
            .Open(sql_zal, cn_plany, 3, 3)
            ile_rek_zalogi = .RecordCount
        End With

wstawianie_danych:

        Dim sql As String
        ' Only employees whose RCP column is 'tak' return a row here.
        sql = "SELECT * FROM zaloga WHERE [Lp] LIKE '" & Rs_zaloga.Fields("Lp").Value & "' AND [RCP] = 'tak'"
        Dim Nazwa_szabl As String
        Rs_pomoc = New ADODB.Recordset
        With Rs_pomoc
            .ActiveConnection = cn_plany
            .Open(sql, cn_plany, 3, 3)
            Nazwa_szabl = "X"
            ' X is a sentinel: when no row matched, the field read fails, the name stays just X
            ' and the employee is skipped; otherwise Mid strips the X.
            Nazwa_szabl = "X" & .Fields("Szablon").Value
            .Close()
        End With

        If Nazwa_szabl = "X" Then GoTo Nastepna_os
        Nazwa_szabl = Mid(Nazwa_szabl, 2)

        Dim praca_ciagla_tak As String
        Dim sql_s As String
        ' Quotes in the name are doubled to fit the SQL literal; Lp order is the order of days in
        ' the cycle.
        sql_s = "SELECT * FROM szablony WHERE [Sz_Nazwa] = " & "'" & Replace(Nazwa_szabl, "'", "''") & "'ORDER BY Lp"
        Rs_szablony = New ADODB.Recordset
        With Rs_szablony
            .ActiveConnection = cn_plany
            .Open(sql_s, cn_plany, 3, 3)
            praca_ciagla_tak = "A"
            ' Same sentinel with A: a template with no rows leaves length 1 and the employee is
            ' skipped.
            praca_ciagla_tak = "A" & .Fields("Sz_PierwszyDzienSzablonu").Value
            If Len(praca_ciagla_tak) > 1 Then
                Data = .Fields("Sz_PierwszyDzienSzablonu").Value
                ' The number of template rows is the cycle length used by the Mod steps.
                ile_swiat = .RecordCount
            Else
                .Close()
                GoTo Nastepna_os
            End If
        End With

        dzien_poczatkowy = 0
        ' Adding 100 before taking two characters zero-pads, e.g. month 3 gives 103 and then 03,
        ' day 7 gives 07.
        Data_ostatniego_dnia_w_miesiacu = Year(Data) & "-" & Mid(CStr(Month(Data) + 100), 2, 2) & "-" & Mid(CStr(DateAndTime.Day(Data) + 100), 2, 2)

        ' A start after today fills from the start date itself. A start after January 1 of the
        ' current year is counted forward to today, and filling starts today. An earlier start is
        ' counted to January 1, and filling starts there.
        If Data_ostatniego_dnia_w_miesiacu > Year(Now) & "-01-01" Then
            If Data_ostatniego_dnia_w_miesiacu > Year(Now) & "-" & Mid(CStr(Month(Now) + 100), 2, 2) & "-" & Mid(CStr(DateAndTime.Day(Now) + 100), 2, 2) Then
                Data_filtr = Data_ostatniego_dnia_w_miesiacu
                GoTo wstawianie_formatki
            End If
            GoTo dod_dzien
        Else
            ' Counts days up to January 1; a start exactly on January 1 fails the test above,
            ' arrives here and counts zero.
            Do While Data_ostatniego_dnia_w_miesiacu <> Year(Now) & "-01-01"
                Data = DateAdd("d", 1, Data)
                Data_ostatniego_dnia_w_miesiacu = Year(Data) & "-" & Mid(CStr(Month(Data) + 100), 2, 2) & "-" & Mid(CStr(DateAndTime.Day(Data) + 100), 2, 2)
                dzien_poczatkowy = dzien_poczatkowy + 1
            Loop
            ' Turns the day count into a cycle position, e.g. a start 12 days before January 1
            ' with a 7-row template gives 12 Mod 7 = 5, so January 1 takes the sixth template row.
            dzien_poczatkowy = dzien_poczatkowy Mod ile_swiat
            Data_filtr = Year(Now) & "-01-01"
            GoTo wstawianie_formatki
        End If
dod_dzien:
        ' Same count, up to today; a start equal to today counts zero.
        Do While Data_ostatniego_dnia_w_miesiacu <> Year(Now) & "-" & Mid(CStr(Month(Now) + 100), 2, 2) & "-" & Mid(CStr(DateAndTime.Day(Now) + 100), 2, 2)
            Data = DateAdd("d", 1, Data)
            Data_ostatniego_dnia_w_miesiacu = Year(Data) & "-" & Mid(CStr(Month(Data) + 100), 2, 2) & "-" & Mid(CStr(DateAndTime.Day(Data) + 100), 2, 2)
            dzien_poczatkowy = dzien_poczatkowy + 1
        Loop
        dzien_poczatkowy = dzien_poczatkowy Mod ile_swiat
        Data_filtr = Year(Now) & "-" & Mid(CStr(Month(Now) + 100), 2, 2) & "-" & Mid(CStr(DateAndTime.Day(Now) + 100), 2, 2)


wstawianie_formatki:
        Dim sql_f As String
        Rs_fil2010 = New ADODB.Recordset
        sql_f = "SELECT * FROM Fil2010 WHERE [Autonumer] = " & "'" & Rs_zaloga.Fields("Lp").Value & "'ORDER BY Lp"
        With Rs_fil2010
            .ActiveConnection = cn_plany
            .Open(sql_f, cn_plany, 3, 3)
            ' Skips rows before the fill date; if no row holds exactly that date string, the
            ' cursor ends at EOF and nothing is written for this employee.
            Do While .EOF = False
                If Data_filtr = .Fields("Data").Value Then
                    Exit Do
                End If
                .MoveNext()
            Loop
            ' Move is relative to the first template row, where the cursor sits after opening, so
            ' it lands on the first filled day's row.
            Rs_szablony.Move(dzien_poczatkowy)
            Do While .EOF = False
                ' Characters 9 and 10 of a yyyy-mm-dd string are the day; rows with xx there are
                ' skipped without using up a template row.
                If Mid(.Fields("Data").Value, 9, 2) = "xx" Then
                    GoTo nastepny
                End If
                If Rs_szablony.EOF = True Then Rs_szablony.MoveFirst()
                ' When the template row's Sz_PracaCiagla is 0 and the day is marked S or D, the
                ' first copy is skipped; the A prefix lets empty values compare.
                If (("A" & Rs_szablony.Fields("Sz_PracaCiagla").Value) = "A0" And ("A" & .Fields("Wolne").Value) = "AS") Or _
                    (("A" & Rs_szablony.Fields("Sz_PracaCiagla").Value) = "A0" And ("A" & .Fields("Wolne").Value) = "AD") Then
                    GoTo wpisywanie_swiat
                End If
                .Fields("Sz_Nazwa").Value = Nazwa_szabl

                .Fields("Sz_Ktory").Value = Rs_szablony.Fields("Sz_Ktory").Value
                .Fields("Sz_Rozp").Value = Rs_szablony.Fields("Sz_Rozp").Value
                .Fields("Sz_RozpN").Value = Rs_szablony.Fields("Sz_RozpN").Value
                .Fields("Sz_ZakN").Value = Rs_szablony.Fields("Sz_ZakN").Value
                .Fields("Sz_Zak").Value = Rs_szablony.Fields("Sz_Zak").Value
                .Fields("Sz_RozpT").Value = Rs_szablony.Fields("Sz_RozpT").Value
                .Fields("Sz_ZakT").Value = Rs_szablony.Fields("Sz_ZakT").Value
                .Fields("Sz_Nomin").Value = Rs_szablony.Fields("Sz_Nomin").Value
                ' Sz_NomDni becomes 1 whenever the template row has any Sz_Nomin value.
                If ("A" & Rs_szablony.Fields("Sz_Nomin").Value) = "A" Then
                    .Fields("Sz_NomDni").Value = ""
                Else
                    .Fields("Sz_NomDni").Value = "1"
                End If
                .Fields("Sz_Niedziele").Value = Rs_szablony.Fields("Sz_Niedziele").Value
                .Fields("Sz_Dodatkowe").Value = Rs_szablony.Fields("Sz_Dodatkowe").Value
                .Fields("Sz_Nocne").Value = Rs_szablony.Fields("Sz_Nocne").Value
                .Fields("Sz_Dyzur").Value = Rs_szablony.Fields("Sz_Dyzur").Value
                .Fields("Sz_KodSzabl").Value = Rs_szablony.Fields("Sz_KodSzabl").Value
                .Fields("Sz_PracaCiagla").Value = Rs_szablony.Fields("Sz_PracaCiagla").Value
                .Update()
wpisywanie_swiat:
                ' Reached after a normal copy and from a skipped free day, so rows with Sz_RozpN N
                ' or empty Sz_ZakN are written even on S or D days, while other free days keep
                ' their values.
                If ("A" & Rs_szablony.Fields("Sz_RozpN").Value) = "AN" Or _
                    ("A" & Rs_szablony.Fields("Sz_ZakN").Value) = "A" Then
                    .Fields("Sz_Nazwa").Value = Nazwa_szabl

                    .Fields("Sz_Ktory").Value = Rs_szablony.Fields("Sz_Ktory").Value
                    .Fields("Sz_Rozp").Value = Rs_szablony.Fields("Sz_Rozp").Value
                    .Fields("Sz_RozpN").Value = Rs_szablony.Fields("Sz_RozpN").Value
                    .Fields("Sz_ZakN").Value = Rs_szablony.Fields("Sz_ZakN").Value
                    .Fields("Sz_Zak").Value = Rs_szablony.Fields("Sz_Zak").Value
                    .Fields("Sz_RozpT").Value = Rs_szablony.Fields("Sz_RozpT").Value
                    .Fields("Sz_ZakT").Value = Rs_szablony.Fields("Sz_ZakT").Value
                    .Fields("Sz_Nomin").Value = Rs_szablony.Fields("Sz_Nomin").Value
                    If ("A" & Rs_szablony.Fields("Sz_Nomin").Value) = "A" Then
                        .Fields("Sz_NomDni").Value = ""
                    Else
                        .Fields("Sz_NomDni").Value = "1"
                    End If
                    .Fields("Sz_Niedziele").Value = Rs_szablony.Fields("Sz_Niedziele").Value
                    .Fields("Sz_Dodatkowe").Value = Rs_szablony.Fields("Sz_Dodatkowe").Value
                    .Fields("Sz_Nocne").Value = Rs_szablony.Fields("Sz_Nocne").Value
                    .Fields("Sz_Dyzur").Value = Rs_szablony.Fields("Sz_Dyzur").Value
                    .Fields("Sz_KodSzabl").Value = Rs_szablony.Fields("Sz_KodSzabl").Value
                    .Fields("Sz_PracaCiagla").Value = Rs_szablony.Fields("Sz_PracaCiagla").Value
                    .Update()
                End If
                ' The template advances for every non-xx day, written or not, so free days still
                ' use their cycle position.
                Rs_szablony.MoveNext()
nastepny:
                .MoveNext()
            Loop
            .Close()
            Rs_fil2010 = Nothing
            Rs_szablony.Close()
        End With
Nastepna_os:
        Rs_zaloga.MoveNext()
        nr_rek = nr_rek + 1
        If nr_rek <= ile_rek_zalogi Then GoTo wstawianie_danych

        Rs_zaloga.Close()
        cn_plany.Close()

    End Sub

    ''' <summary>
    ''' Sets Wolne to S on every Fil2010 row, for all employees, whose Data string equals one of a
    ''' fixed list of month-days in the current year. Each block repeats the same open, update and
    ''' close for one or two dates, and a date with no rows simply yields an empty recordset.
    ''' </summary>
    Public Sub Wpisywanie_swiat_do_Fil2010()

        On Error Resume Next

        Dim cn_plany As New ADODB.Connection()

        Dim Rs_fil2010 As ADODB.Recordset

        Dim sql_f As String
        cn_plany.Open(Zmienne_publiczne.string_bazy)

        ' Year(Now) ties the dates to the current year, so rows of other years are left unchanged.
        sql_f = "SELECT * FROM Fil2010 " & "WHERE [Data] = " & "'" & Year(Now) & "-01-01' OR [Data] = '" & Year(Now) & "-01-06'" & "ORDER BY Lp"


        Rs_fil2010 = New ADODB.Recordset
        With Rs_fil2010
            .ActiveConnection = cn_plany
            .Open(sql_f, cn_plany, 3, 3)
            Do While .EOF = False
                .Fields("Wolne").Value = "S"
                .Update()
                .MoveNext()

            Loop
            .Close()
        End With

        sql_f = "SELECT * FROM Fil2010 " & "WHERE [Data] = " & "'" & Year(Now) & "-05-01'" & "ORDER BY Lp"


        Rs_fil2010 = New ADODB.Recordset
        With Rs_fil2010
            .ActiveConnection = cn_plany
            .Open(sql_f, cn_plany, 3, 3)
            Do While .EOF = False
                .Fields("Wolne").Value = "S"
                .Update()
                .MoveNext()

            Loop
            .Close()
        End With

        sql_f = "SELECT * FROM Fil2010 " & "WHERE [Data] = " & "'" & Year(Now) & "-05-03'" & "ORDER BY Lp"


        Rs_fil2010 = New ADODB.Recordset
        With Rs_fil2010
            .ActiveConnection = cn_plany
            .Open(sql_f, cn_plany, 3, 3)
            Do While .EOF = False
                .Fields("Wolne").Value = "S"
                .Update()
                .MoveNext()

            Loop
            .Close()
        End With
        sql_f = "SELECT * FROM Fil2010 " & "WHERE [Data] = " & "'" & Year(Now) & "-08-15'" & "ORDER BY Lp"


        Rs_fil2010 = New ADODB.Recordset
        With Rs_fil2010
            .ActiveConnection = cn_plany
            .Open(sql_f, cn_plany, 3, 3)
            Do While .EOF = False
                .Fields("Wolne").Value = "S"
                .Update()
                .MoveNext()

            Loop
            .Close()
        End With
        sql_f = "SELECT * FROM Fil2010 " & "WHERE [Data] = " & "'" & Year(Now) & "-11-01' OR [Data] = '" & Year(Now) & "-11-11'" & "ORDER BY Lp"


        Rs_fil2010 = New ADODB.Recordset
        With Rs_fil2010
            .ActiveConnection = cn_plany
            .Open(sql_f, cn_plany, 3, 3)
            Do While .EOF = False
                .Fields("Wolne").Value = "S"
                .Update()
                .MoveNext()

            Loop
            .Close()
        End With
        sql_f = "SELECT * FROM Fil2010 " & "WHERE [Data] = " & "'" & Year(Now) & "-12-25' OR [Data] = '" & Year(Now) & "-12-24'" & "ORDER BY Lp"


        Rs_fil2010 = New ADODB.Recordset
        With Rs_fil2010
            .ActiveConnection = cn_plany
            .Open(sql_f, cn_plany, 3, 3)
            Do While .EOF = False
                .Fields("Wolne").Value = "S"
                .Update()
                .MoveNext()

            Loop
            .Close()
        End With
        sql_f = "SELECT * FROM Fil2010 " & "WHERE [Data] = " & "'" & Year(Now) & "-12-26'" & "ORDER BY Lp"


        Rs_fil2010 = New ADODB.Recordset
        With Rs_fil2010
            .ActiveConnection = cn_plany
            .Open(sql_f, cn_plany, 3, 3)
            Do While .EOF = False
                .Fields("Wolne").Value = "S"
                .Update()
                .MoveNext()

            Loop
            .Close()
        End With
        cn_plany.Close()

    End Sub

End Module
End Namespace
